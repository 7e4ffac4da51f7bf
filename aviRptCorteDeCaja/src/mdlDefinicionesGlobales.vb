Imports clsProcGenerales.clsProcGenerales

Module mdlDefinicionesGlobales

#Region "Propiedades"

    'General
    Public oProcGrales As New clsProcGenerales.clsProcGenerales

    ' Variables de conexion.
    Public pBaseDeDatos = Nothing
    Public pServidor = Nothing

    ' Variables generales de acceso de los usuarios.
    Public pAlmacen As Integer = 0
    Public pCaja As Integer = 0
    Public pNombreDeUsuario = Nothing

#End Region

#Region "Constantes Generales"

    ' Constantes Generales presentacion.
    Public Const CeroPesos As String = "$0.00"
    ''' <summary>
    ''' Three decimals, so 1234.5 formats as "1,234.500". The money mask gives "$1,234.50".
    ''' </summary>
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"

    ' Constantes Generales Formato de Fecha y Hora
    Public Const MascaraFechaAMD = "yyyy-MM-dd"
    Public Const MascaraFechaAMDD = "yyyy/MM/dd"
    Public Const MascaraHoraHMS = "HH:mm:ss"

#End Region

End Module
