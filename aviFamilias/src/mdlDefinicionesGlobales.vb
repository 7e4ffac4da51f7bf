Module mdlDefinicionesGlobales

    Public Const CeroPesos As String = "$0.00"

    '    Formatos que se utilizan en el AVI
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    ''' <summary>
    ''' Literal $ prefix; 1234.5 shows as $1,234.50, and zero as $0.00, matching CeroPesos.
    ''' </summary>
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    '*****************Mascara Fecha en Sql Server
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    '----Mascara de Hora
    Public Const MascaraHoraHMS As String = "HH:mm:ss"

End Module
