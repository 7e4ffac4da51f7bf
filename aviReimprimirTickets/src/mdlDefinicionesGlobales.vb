''' <summary>
''' Shared display masks for quantities, currency, dates and time, plus session-wide values for
''' store, database, server, user and two feature flags, which start empty, zero or False.
''' </summary>
Module mdlDefinicionesGlobales

    ''' <summary>
    ''' Quantities keep three decimals while currency keeps two with a dollar sign, so 1234.5 shows
    ''' as 1,234.500 versus $1,234.50.
    ''' </summary>
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    Public Const MascaraFechaAMDD As String = "yyyy/MM/dd"
    Public Const CeroPesos As String = "$0.00"
    ''' <summary>
    ''' HH is the 24-hour hour, so 15:04:05 formats as 15:04:05.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"
    Public pAlmacen As Integer = 0
    Public pBaseDeDatos As String = ""
    Public pServidor As String = ""
    Public pNombreDeUsuario As String = ""
    Public MostrarACO As Boolean = False
    Public ManejarSistemaDePuntos As Boolean = False


End Module
