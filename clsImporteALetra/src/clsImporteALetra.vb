''' <summary>
''' Importe con letra para facturas y notas de crédito, por ejemplo 1234.5 en MXN:
''' "(UN MIL DOSCIENTOS TREINTA Y CUATRO PESOS 50/100 M.N.)".
''' </summary>
Public Class clsImporteALetra

    ''' <summary>
    ''' Total puede venir como número o como texto ("1234.500000"). Moneda es la clave SAT (MXN, USD, EUR...);
    ''' vacía o sin clave de texto se toma como pesos.
    ''' </summary>
    Public Function ImporteALetra(ByVal Total As Object, ByVal Moneda As Object) As String
        ' Importe starts at zero, so a text total that fails to parse, Nothing or DBNull all come
        ' out as "(CERO PESOS 00/100 M.N.)" when the currency is pesos.
        Dim Importe As Decimal
        If TypeOf Total Is String Then
            Decimal.TryParse(CStr(Total), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, Importe)
        ElseIf Total IsNot Nothing AndAlso Not IsDBNull(Total) Then
            Importe = CDec(Total)
        End If
        ' The sign is dropped. Math.Round with no mode rounds half to even, so 0.125 becomes 0.12.
        Importe = Math.Round(Math.Abs(Importe), 2)

        Dim Enteros As Decimal = Decimal.Truncate(Importe)
        ' For 1234.50, Enteros is 1234 and Centavos is 50. After rounding, this value is always
        ' between 0 and 99.
        Dim Centavos As Integer = CInt((Importe - Enteros) * 100)

        Dim Clave As String = ""
        ' A currency that is not a string leaves Clave empty, so it is treated as pesos.
        If TypeOf Moneda Is String Then Clave = UCase(Trim(CStr(Moneda)))

        Dim Singular As String, Plural As String, Sufijo As String
        Select Case Clave
            Case "", "MXN"
                Singular = "PESO" : Plural = "PESOS" : Sufijo = "M.N."
            Case "USD"
                Singular = "DOLAR" : Plural = "DOLARES" : Sufijo = "USD"
            Case "EUR"
                Singular = "EURO" : Plural = "EUROS" : Sufijo = "EUR"
            Case Else
                ' For any other key there is no unit word, and the key itself becomes the suffix.
                ' For example, 10 with "GBP" gives "(DIEZ 00/100 GBP)".
                Singular = "" : Plural = "" : Sufijo = Clave
        End Select

        Dim Letra As String = Numero(Enteros)
        Dim Unidad As String
        If Enteros = 1 Then
            Unidad = Singular
        ElseIf Enteros >= 1000000 AndAlso Enteros Mod 1000000 = 0 Then
            Unidad = "DE " & Plural          ' UN MILLON DE PESOS
        Else
            Unidad = Plural
        End If

        Return "(" & Trim(Letra & " " & Unidad) & " " & Format(Centavos, "00") & "/100 " & Sufijo & ")"
    End Function

    Private ReadOnly Unidades() As String = {"", "UN", "DOS", "TRES", "CUATRO", "CINCO", "SEIS", "SIETE", "OCHO", "NUEVE",
                                              "DIEZ", "ONCE", "DOCE", "TRECE", "CATORCE", "QUINCE", "DIECISEIS", "DIECISIETE",
                                              "DIECIOCHO", "DIECINUEVE", "VEINTE", "VEINTIUN", "VEINTIDOS", "VEINTITRES",
                                              "VEINTICUATRO", "VEINTICINCO", "VEINTISEIS", "VEINTISIETE", "VEINTIOCHO", "VEINTINUEVE"}
    Private ReadOnly Decenas() As String = {"", "", "", "TREINTA", "CUARENTA", "CINCUENTA", "SESENTA", "SETENTA", "OCHENTA", "NOVENTA"}
    Private ReadOnly Centenas() As String = {"", "CIENTO", "DOSCIENTOS", "TRESCIENTOS", "CUATROCIENTOS", "QUINIENTOS",
                                              "SEISCIENTOS", "SETECIENTOS", "OCHOCIENTOS", "NOVECIENTOS"}

    ' Número entero en palabras, en grupos de millones, miles y unidades ("UN MIL", "DOS MILLONES").
    Private Function Numero(ByVal Valor As Decimal) As String
        If Valor = 0 Then Return "CERO"
        ' 1234567 splits into Millones 1, Miles 234 and Resto 567. Millones goes back through
        ' Numero, so counts above 999 millions are spelled out too.
        Dim Millones As Decimal = Decimal.Truncate(Valor / 1000000)
        Dim Miles As Integer = CInt(Decimal.Truncate((Valor Mod 1000000) / 1000))
        Dim Resto As Integer = CInt(Valor Mod 1000)
        Dim Texto As String = ""
        If Millones > 0 Then Texto = Numero(Millones) & IIf(Millones = 1, " MILLON", " MILLONES")
        ' A thousands group of 1 gives "UN MIL", not "MIL".
        If Miles > 0 Then Texto &= " " & HastaMil(Miles) & " MIL"
        If Resto > 0 Then Texto &= " " & HastaMil(Resto)
        Return Trim(Texto)
    End Function

    Private Function HastaMil(ByVal Valor As Integer) As String
        ' Only exactly 100 is "CIEN". 101 takes Centenas(1) and gives "CIENTO UN".
        If Valor = 100 Then Return "CIEN"
        Dim Texto As String = Centenas(Valor \ 100)
        Dim DecenasYUnidades As Integer = Valor Mod 100
        ' Up to 29, each value has a single word in Unidades. From 30 up, the tens word is joined
        ' with "Y", so 45 gives "CUARENTA Y CINCO".
        If DecenasYUnidades < 30 Then
            Texto &= " " & Unidades(DecenasYUnidades)
        Else
            Texto &= " " & Decenas(DecenasYUnidades \ 10)
            If DecenasYUnidades Mod 10 > 0 Then Texto &= " Y " & Unidades(DecenasYUnidades Mod 10)
        End If
        Return Trim(Texto)
    End Function

End Class
