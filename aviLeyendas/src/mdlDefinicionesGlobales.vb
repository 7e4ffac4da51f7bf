''' <summary>
''' Definiciones globales de la aplicación
''' </summary>
Module mdlDefinicionesGlobales

    ''' <summary>
    ''' Constante que representa cero pesos
    ''' </summary>
    Public Const CeroPesos As String = "$0.00"

    ''' <summary>
    ''' Máscara de texto para cantidades
    ''' </summary>
    Public Const MascaraCantidad As String = "###,###,###,##0.000"

    ''' <summary>
    ''' Máscara de texto para dinero
    ''' </summary>
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"

    ''' <summary>
    ''' Máscara de texto para la fecha año mes día
    ''' </summary>
    Public Const MascaraFechaAMD = "yyyy-MM-dd"

    ''' <summary>
    ''' Máscara de texto para la hora
    ''' </summary>
    Public Const MascaraHoraHMS = "HH:mm:ss"

End Module
