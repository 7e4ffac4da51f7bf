''' <summary>
''' Holds one clsProcGenerales instance that any code in this project can share.
''' </summary>
Module mdlDefinicionesGlobales
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales
End Module
