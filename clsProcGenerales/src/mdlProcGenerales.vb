''' <summary>
''' Funciones de texto para fechas, a las que se llega con Imports clsProcGenerales.
''' </summary>
Public Module mdlProcGenerales

    ''' <summary>
    ''' El día del mes con dos dígitos ("05"). Formato es el número de formato que pasa quien llama; solo hay este.
    ''' </summary>
    Public Function sGetimDia(ByVal Dia As Integer, ByVal Formato As Integer) As String
        Return Format(Dia, "00")
    End Function

    ''' <summary>
    ''' El elemento Indice (el primero es 1) de una lista separada por comas; "" si no existe.
    ''' </summary>
    Public Function sGetimItemDeLista(ByVal Lista As String, ByVal Indice As Integer) As String
        Dim Elementos() As String = Split(Lista, ",")
        If Indice < 1 OrElse Indice > Elementos.Length Then Return ""
        Return Trim(Elementos(Indice - 1))
    End Function

End Module
