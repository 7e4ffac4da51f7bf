''' <summary>
''' Holds shared format masks for quantities, money, dates, times and points, plus public connection
''' and session values used across the program.
''' </summary>
Module mdlDefinicionesGlobales
    Public Const CeroPesos As String = "$0.00"
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    Public Const MascaraFechaAMDD As String = "yyyy/MM/dd"
    ''' <summary>
    ''' HH is the 24-hour clock, so 14:05:09 and 02:05:09 format as distinct times.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"
    Public Const MascaraPuntos As String = "###,###,###,##0.00"

    ''' <summary>
    ''' Inside frmLevantarPDFyXMLSP, its private fields with these names hide these module values.
    ''' </summary>
    Public pAlmacen As Integer = 0
    Public pBaseDeDatos As String = ""
    Public pServidor As String = ""
    Public pVersionDeDemostracion As Boolean = False

    Public pNombreDeUsuario As String = ""
    '6/Junio/2018
    Public pVersionFactura As String = Nothing
    Public MostrarACO As Boolean = False

    '11/JUN/19
    Public ManejarSistemaDePuntos As Boolean = False

End Module
