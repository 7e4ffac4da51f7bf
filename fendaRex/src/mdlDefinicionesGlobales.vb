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
    ''' HH is a 24-hour clock, so 13:05:00 prints as 13:05:00.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"
End Module
