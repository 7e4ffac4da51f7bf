Public Class frmDesgloseDeIVA
    ''' <summary>
    ''' Shared helper instance that paints backgrounds, filters keystrokes and formats the text
    ''' boxes for every handler below.
    ''' </summary>
    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
    ''' <summary>
    ''' Stays True until Load has set the initial texts, so the TextChanged handler skips
    ''' recalculating while the form is being filled.
    ''' </summary>
    Dim Cargando As Boolean = True

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        ' The exit flag becomes "A" before validation, so it keeps that value even when a message
        ' below cancels the hide; Load resets it to "S".
        txtSalir.Text = "A"
        ' If both price and percentage are zero, the form hides without saving; a zero price is
        ' rejected only when a percentage was given.
        If txtPrecioDeVenta.Text > 0 Then
            If txtPorcentajeDeIVA.Text > 0 Then
                ' The accepted percentage is stored under AVI5/CNFG/IVA and becomes the default
                ' that Load reads back next time.
                SaveSetting("AVI5", "CNFG", "IVA", Trim(txtPorcentajeDeIVA.Text))
            Else
                MsgBox("Debe especificar un porcentaje de IVA para calcular", vbExclamation, "PORCENTAJE DE IVA")
                txtPorcentajeDeIVA.Focus()
                Exit Sub
            End If
        Else
            If txtPorcentajeDeIVA.Text > 0 Then
                MsgBox("Debe especificar un precio de venta para calcular", vbExclamation, "PRECIO DE VENTA")
                txtPrecioDeVenta.Focus()
                Exit Sub
            End If
        End If
        Me.Hide()
    End Sub

    Private Sub frmDesgloseDeIVA_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtSalir.Text = "S"
        txtPrecioDeVenta.Text = "0.00"
        txtPorcentajeDeIVA.Text = GetSetting("AVI5", "CNFG", "IVA", 0)
        txtPrecioDesglosado.Text = "0.00"
        txtIVA.Text = "0.0"
        Cargando = False
    End Sub

    Private Sub txtPrecioDeVenta_GotFocus(sender As Object, e As System.EventArgs) Handles txtPrecioDeVenta.GotFocus, txtPorcentajeDeIVA.GotFocus, txtPrecioDesglosado.GotFocus, txtIVA.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtPrecioDeVenta_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecioDeVenta.KeyPress, txtPorcentajeDeIVA.KeyPress, txtPrecioDesglosado.KeyPress, txtIVA.KeyPress
        ' Enter (13) acts as the accept button from any of the four boxes; other keys are rejected
        ' when SoloNumeros returns 0.
        Dim tecla As Short = CShort(Asc(UCase(e.KeyChar)))
        If tecla = 13 Then
            btnAceptar_Click(sender, e)
        Else
            tecla = oProcGenerales.SoloNumeros(tecla, True)
            If tecla = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtPrecioDeVenta_LostFocus(sender As Object, e As System.EventArgs) Handles txtPrecioDeVenta.LostFocus, txtPorcentajeDeIVA.LostFocus, txtPrecioDesglosado.LostFocus, txtIVA.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
        ' The late-bound control name picks the format: every box except the percentage gets the
        ' currency format on leaving.
        Select Case sender.name
            ' The percentage box keeps its text as typed, without the currency format.
            Case "txtPorcentajeDeIVA"
            Case Else
                oProcGenerales.AplicaFormatoDeMoneda(sender, sender.text)
        End Select
    End Sub

    Private Sub txtPrecioDeVenta_TextChanged(sender As Object, e As System.EventArgs) Handles txtPrecioDeVenta.TextChanged, txtPorcentajeDeIVA.TextChanged
        If Cargando = False Then
            oProcGenerales.ValidaQueElTextoNoQuedeVacio(sender)
            ' The net price is computed first because CalcularIVA reads the updated
            ' txtPrecioDesglosado.
            txtPrecioDesglosado.Text = Me.DesglosarIVA(txtPrecioDeVenta, txtPorcentajeDeIVA)
            txtIVA.Text = Me.CalcularIVA(txtPrecioDeVenta, txtPrecioDesglosado)
        End If
    End Sub

    Private Function DesglosarIVA(ByVal PrecioDeVenta As TextBox, ByVal PorcentajeDeIVA As TextBox) As Decimal
        DesglosarIVA = 0.00
        ' A non-numeric input is overwritten in the text box itself with 0, not just treated as
        ' zero.
        If IsNumeric(PrecioDeVenta.Text) = False Then PrecioDeVenta.Text = 0
        If IsNumeric(PorcentajeDeIVA.Text) = False Then PorcentajeDeIVA.Text = 0
        ' Removes the tax from a tax-inclusive price, for example 116 at 16 percent gives 116 /
        ' 1.16 = 100.00.
        DesglosarIVA = Format(PrecioDeVenta.Text / (1 + (PorcentajeDeIVA.Text / 100)), "###,###,###,##0.00")
    End Function

    Private Function CalcularIVA(ByVal PrecioDeVenta As TextBox, ByRef PrecioDesglosado As TextBox) As Decimal
        CalcularIVA = 0.00
        If IsNumeric(PrecioDeVenta.Text) = False Then PrecioDeVenta.Text = 0
        If IsNumeric(PrecioDesglosado.Text) = False Then PrecioDesglosado.Text = 0
        ' The tax is the gross price minus the net price, so 116 and 100.00 give 16.00.
        CalcularIVA = Format(PrecioDeVenta.Text - PrecioDesglosado.Text, "###,###,##0.00")
    End Function

End Class
