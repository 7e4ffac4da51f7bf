Option Strict Off
Option Explicit On
Module mdlDefinicionesGlobales

    '**************************************************************
    'DESCRIPCION DE LA SECCION:
    '   CONSTANTES COMUNES UTILIZADAS EN REPORTES Y FORMAS
    '**************************************************************
    Public Const CeroPesos As String = "$0.00"
    ''' <summary>
    ''' Always three decimals: 1234.5 prints as 1,234.500.
    ''' </summary>
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' hh is a 12-hour clock with no AM/PM marker, so 13:05:00 prints as 01:05:00.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "hh:mm:ss"
End Module
