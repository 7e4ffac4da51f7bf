Public Enum NumVendedorErrores As Integer
    NoError = 0
    LongitudInsuficiente = 1
    CaracterPerdido = 2
    SeparadorPerdido = 3
    NumeroPerdido = 4
End Enum

Module mdlDefinicionesGlobales
    ' ************
    ' Definiciones de tipo de datos
    ' ************
    Public Const CeroPesos = "$0.00"
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' HH is a 24-hour clock, so 13:05:09 shows as 13:05:09.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"
End Module
