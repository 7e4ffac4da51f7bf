''' <summary>
''' Lo que la caja y el cotizador hacen igual con sus cuadros de alarma, total y cliente (mdlProcesosGenerales). La
''' alarma del cliente es W (verde, sin adeudo que avisar), Y (amarillo) o R (rojo) seguida del adeudo, como la deja
''' BuscarInformacionDelCliente.
''' </summary>
Public Class clsProcedimientosComunes

    ''' <summary>El aviso que da un clic en la alarma; vacío cuando no hay adeudo que avisar.</summary>
    Public Function ClickEnAlarma(ByVal Alarma As String) As String
        Dim Adeudo As String = Mid(Alarma.Trim, 2)
        If IsNumeric(Adeudo) Then Adeudo = Format(CDec(Adeudo), "$###,###,###,##0.00")
        Select Case Left(Alarma.Trim, 1)
            Case "R"
                Return "El cliente tiene un adeudo de " & Adeudo & " que alcanza su limite para negarle credito."
            Case "Y"
                Return "El cliente tiene un adeudo de " & Adeudo & " que alcanza su limite de notificacion de adeudo."
        End Select
        Return ""
    End Function

    ''' <summary>El color de la alarma; la letra toma el mismo, de modo que solo se ve el color.</summary>
    Public Sub TextChangedEnAlarma(ByVal Alarma As String, ByRef ColorDeFondo As Color, ByRef ColorDeLetra As Color)
        Select Case Left(Alarma.Trim, 1)
            Case "R" : ColorDeFondo = Color.Red
            Case "Y" : ColorDeFondo = Color.Yellow
            Case "W" : ColorDeFondo = Color.Green
            Case Else : ColorDeFondo = SystemColors.Control
        End Select
        ColorDeLetra = ColorDeFondo
    End Sub

    ''' <summary>Hay algo que cancelar cuando la operación lleva un total o puntos.</summary>
    Public Function TextChangedEnTotalAPagar(ByVal TotalAPagar As String, ByVal TotalEnPuntos As String) As Boolean
        Return (IsNumeric(TotalAPagar) AndAlso CDec(TotalAPagar) <> 0) OrElse (IsNumeric(TotalEnPuntos) AndAlso CDec(TotalEnPuntos) <> 0)
    End Function

    ''' <summary>Sin cliente no hay alarma: el cuadro queda vacío y sin color.</summary>
    Public Sub TextChangedEnNombreDelCliente(ByVal NombreDelCliente As String, ByRef Alarma As String, ByRef ColorDeFondo As Color)
        Alarma = IIf(NombreDelCliente.Trim = "", "", "W")
        ColorDeFondo = IIf(NombreDelCliente.Trim = "", SystemColors.Control, Color.Green)
    End Sub
End Class
