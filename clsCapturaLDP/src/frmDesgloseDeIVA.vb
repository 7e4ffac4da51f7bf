''' <summary>
''' Modal-style dialog that splits a VAT-inclusive sale price into its net price and VAT amount,
''' recalculating both read-only results whenever the price or percentage text changes. The last
''' accepted percentage is stored with SaveSetting and reloaded on Load as the default. Closing only
''' hides the form and leaves txtSalir as "A" (accepted) or "S" (exit), so the caller can read that
''' code and the result boxes afterwards. The Cargando flag keeps TextChanged from recalculating
''' while Load fills in defaults.
''' </summary>
Public Class frmDesgloseDeIVA
    Private Cargando As Boolean = True

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Me.txtSalir.Text = "A"

        ' Text is compared to 0 through implicit string-to-number conversion. When both price and
        ' percentage are zero, neither branch exits, so the dialog still closes with "A".
        If Me.txtPrecioDeVenta.Text > 0 Then
            If (Me.txtPorcentajeDeIVA.Text > 0) Then
                SaveSetting("AVI5", "CNFG", "IVA", Trim$(Me.txtPorcentajeDeIVA.Text))
            Else
                MsgBox("Debe especificar un porcentaje de IVA para calcular", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "PORCENTAJE DE IVA")
                Me.txtPorcentajeDeIVA.Focus()
                Exit Sub
            End If
        Else
            If Me.txtPorcentajeDeIVA.Text > 0 Then
                MsgBox("Debe especificar un precio de venta para calcular", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "PRECIO DE VENTA")
                Me.txtPrecioDeVenta.Focus()
                Exit Sub
            End If
        End If
        Me.Hide()

    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.txtSalir.Text = "S"

        Me.Hide()

    End Sub

    Private Sub frmDesgloseDeIVA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtSalir.Text = "S"
        Me.txtPrecioDeVenta.Text = "0.00"
        ' When no percentage has been saved yet, the default 0 is used.
        Me.txtPorcentajeDeIVA.Text = GetSetting("AVI5", "CNFG", "IVA", 0)
        Me.txtPrecioDesglosado.Text = "0.00"
        Me.txtIVA.Text = "0.0"

        ' Cleared only after every default is set, so the assignments above do not trigger
        ' recalculation.
        Cargando = False

    End Sub

    Private Sub txtPrecioDeVenta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioDeVenta.GotFocus, txtIVA.GotFocus, txtPorcentajeDeIVA.GotFocus, txtPrecioDesglosado.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtPrecioDeVenta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecioDeVenta.KeyPress, txtIVA.KeyPress, txtPorcentajeDeIVA.KeyPress, txtPrecioDesglosado.KeyPress
        Dim KeyAscii As Short = Asc(UCase(e.KeyChar))
        If KeyAscii = 13 Then
            ' Enter in any of the four boxes acts as the Accept button, including its validation.
            Call btnAceptar_Click(sender, e)
        Else
            KeyAscii = oProcGenerales.SoloNumeros(KeyAscii, True)
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtPrecioDeVenta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioDeVenta.LostFocus, txtIVA.LostFocus, txtPorcentajeDeIVA.LostFocus, txtPrecioDesglosado.LostFocus
        Call oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
        ' The percentage box keeps its raw number, while price and result boxes get currency
        ' formatting.
        Select Case sender.name
            Case "txtPorcentajeDeIVA"
            Case Else
                Call oProcGenerales.AplicaFormatoDeMoneda(sender, sender.text)
        End Select
    End Sub

    Private Sub txtPrecioDeVenta_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioDeVenta.TextChanged, txtPorcentajeDeIVA.TextChanged
        If Not Cargando Then
            Call oProcGenerales.ValidaQueElTextoNoQuedeVacio(sender)
            ' Net price must be computed first because CalcularIVA reads it back from
            ' txtPrecioDesglosado.
            Me.txtPrecioDesglosado.Text = DesglosarIVA(Me.txtPrecioDeVenta, Me.txtPorcentajeDeIVA)
            Me.txtIVA.Text = CalcularIVA(Me.txtPrecioDeVenta, Me.txtPrecioDesglosado)
        End If
    End Sub

    Private Function DesglosarIVA(ByVal PrecioDeVenta As TextBox, ByVal PorcentajeDeIVA As TextBox) As Decimal
        Dim mdcPrecioSinIVA As Decimal = 0

        ' Writing 0 into a box fires its TextChanged handler again, which recalculates with the
        ' corrected value.
        If Not IsNumeric(PrecioDeVenta.Text) Then PrecioDeVenta.Text = 0
        If Not IsNumeric(PorcentajeDeIVA.Text) Then PorcentajeDeIVA.Text = 0

        ' For example, 116 at 16 percent gives 116 / 1.16 = 100.00. The formatted string is
        ' rounded to two decimals and converted back to Decimal.
        mdcPrecioSinIVA = Format(PrecioDeVenta.Text / (1 + (PorcentajeDeIVA.Text / 100)), "###,###,###,##0.00")

        Return mdcPrecioSinIVA
    End Function

    Private Function CalcularIVA(ByVal PrecioDeVenta As TextBox, ByRef PrecioDesglosado As TextBox) As Decimal
        Dim mdcMontoDeIVA As Decimal = 0
        If Not IsNumeric(PrecioDeVenta.Text) Then PrecioDeVenta.Text = 0
        If Not IsNumeric(PrecioDesglosado.Text) Then PrecioDesglosado.Text = 0

        ' Continuing the example, 116 - 100.00 leaves a VAT amount of 16.00.
        mdcMontoDeIVA = Format(PrecioDeVenta.Text - PrecioDesglosado.Text, "###,###,##0.00")
        Return mdcMontoDeIVA
    End Function

End Class
