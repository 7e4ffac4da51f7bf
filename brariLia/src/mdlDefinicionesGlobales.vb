''' <summary>
''' Holds one shared instance of each helper class for the assembly's code (ucAbonosYProductos
''' queries through oMantClientes and oMantCXC), plus default flags: no points system,
''' ImprimirTicket "T".
''' </summary>
Module mdlDefinicionesGlobales
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales
    Public oMantClientes As New evdeRia.clsMantClientes
    Public oMantCXC As New evdeRia.clsMantCXC
    Public oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Public oMantCajas As New evdeRia.clsMantCajas
    Public ManejaSistemaDePuntos As Boolean = False
    Public ImprimirTicket As String = "T"
End Module
