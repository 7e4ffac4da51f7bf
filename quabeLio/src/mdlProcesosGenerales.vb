''' <summary>
''' Los procedimientos generales (clsProcGenerales) que usa el control de productos.
''' </summary>
Module mdlProcesosGenerales
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales
End Module
