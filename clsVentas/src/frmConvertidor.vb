''' <summary>
''' Provides three small calculators on tabs of one form: a volume that multiplies three sides, a
''' time in hours, minutes and seconds turned into decimal hours, and a price divided by a price per
''' unit. Each tab's text boxes recompute the shared lblResultado on every TextChanged, read every
''' box of that tab and overwrite the label. Which tabs are shown, and which tab was last accepted,
''' persist through GetSetting/SaveSetting under the "AVI5"/"CNFG" keys. Load resets the fields,
''' reads those settings, rebuilds the visible tabs, restores the tab and then focuses its first
''' field.
''' </summary>
Public Class frmConvertidor
    ''' <summary>
    ''' Tab visibility flags; the True defaults are replaced on Load by the stored "1"/"0" strings,
    ''' which convert to True/False.
    ''' </summary>
    Dim PestañaSV As Boolean = True
    Dim PestañaTC As Boolean = True
    Dim PestañaKLI As Boolean = True
    Private Sub CamposDeTextoSV_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLado1.GotFocus, txtLado2.GotFocus, txtLado3.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
        sender.selectall()
    End Sub

    Private Sub CamposDeTextoSV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLado1.KeyPress, txtLado2.KeyPress, txtLado3.KeyPress
        ' Keys.Escape and Keys.Enter equal the character codes 27 and 13, so the typed character's
        ' code can be compared with them directly.
        Dim button As Short = Asc(UCase(e.KeyChar))

        Select Case button
            Case Keys.Escape
                Me.Hide()

            Case Keys.Enter
                If sender.name = "txtLado1" Then
                    txtLado2.Focus()
                ElseIf sender.name = "txtLado2" Then
                    txtLado3.Focus()
                ElseIf sender.name = "txtLado3" Then
                    btnAceptar.Focus()
                End If

            ' Select Case compares the key code with the value SoloNumeros returns; a match runs
            ' this empty case and lets the key through, any other key falls to Case Else and is
            ' discarded.
            Case oProcGenerales.SoloNumeros(button, True)

            Case Else
                e.Handled = True
        End Select

    End Sub

    Private Sub CamposDeTextoSV_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLado1.LostFocus, txtLado2.LostFocus, txtLado3.LostFocus
        sender.backcolor = Color.White
    End Sub

    Private Sub CamposDeTextoSV_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLado1.TextChanged, txtLado2.TextChanged, txtLado3.TextChanged
        VerificaValoresIntroducidosSV(sender)
    End Sub


    ''' <summary>
    ''' Only the nonzero sides count: if all are zero the product stays 0; otherwise each zero side
    ''' becomes 1, so sides 2, 3 and empty give 2 × 3 × 1 = 6.
    ''' </summary>
    Private Sub VerificaValoresIntroducidosSV(ByRef CuadroDeTexto As TextBox)
        Dim mdcResultado As Decimal = 0
        Dim mdcLado1 As Decimal = 0
        Dim mdcLado2 As Decimal = 0
        Dim mdcLado3 As Decimal = 0

        ' Text that IsNumeric rejects, such as an empty box, counts as 0.
        mdcLado1 = IIf(IsNumeric(txtLado1.Text), txtLado1.Text, 0)
        mdcLado2 = IIf(IsNumeric(txtLado2.Text), txtLado2.Text, 0)
        mdcLado3 = IIf(IsNumeric(txtLado3.Text), txtLado3.Text, 0)

        If mdcLado1 = 0 And mdcLado2 = 0 And mdcLado3 = 0 Then
            mdcResultado = 0
        Else
            If mdcLado1 = 0 Then mdcLado1 = 1
            If mdcLado2 = 0 Then mdcLado2 = 1
            If mdcLado3 = 0 Then mdcLado3 = 1
        End If

        mdcResultado = mdcLado1 * mdcLado2 * mdcLado3
        lblResultado.Text = Math.Round(mdcResultado, 3)

    End Sub

    Private Sub CamposDeTextoTAC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHoras.GotFocus, txtMinutos.GotFocus, txtSegundos.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
        sender.selectall()
    End Sub

    Private Sub CamposDeTextoTAC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHoras.KeyPress, txtMinutos.KeyPress, txtSegundos.KeyPress
        Dim button As Short = Asc(UCase(e.KeyChar))

        Select Case button
            Case Keys.Escape
                Me.Hide()

            Case Keys.Enter
                If sender.name = "txtHoras" Then
                    txtMinutos.Focus()
                ElseIf sender.name = "txtMinutos" Then
                    txtSegundos.Focus()
                ElseIf sender.name = "txtSegundos" Then
                    btnAceptar.Focus()
                End If

            ' The time fields pass False to SoloNumeros, where the side and price fields pass
            ' True.
            Case oProcGenerales.SoloNumeros(button, False)

            Case Else
                e.Handled = True
        End Select

    End Sub

    Private Sub CamposDeTextoTAC_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHoras.LostFocus, txtMinutos.LostFocus, txtSegundos.LostFocus
        sender.backcolor = Color.White

    End Sub

    Private Sub CamposDeTextoTAC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHoras.TextChanged, txtMinutos.TextChanged, txtSegundos.TextChanged
        VerificaValoresIntroducidosTAC(sender)
    End Sub

    ''' <summary>
    ''' Decimal hours are hours + minutes/60 + seconds/3600, rounded to four places: 1 h 30 min 36 s
    ''' gives 1 + 0.5 + 0.01 = 1.51.
    ''' </summary>
    Private Sub VerificaValoresIntroducidosTAC(ByRef CuadroDeTexto As TextBox)
        Dim mdcResultado As Decimal = 0
        Dim mintTiempoH As Integer = 0
        Dim mintTiempoM As Integer = 0
        Dim mintTiempoS As Integer = 0

        mintTiempoH = IIf(IsNumeric(txtHoras.Text), txtHoras.Text.Trim, 0)
        mintTiempoM = IIf(IsNumeric(txtMinutos.Text), txtMinutos.Text.Trim, 0)
        mintTiempoS = IIf(IsNumeric(txtSegundos.Text), txtSegundos.Text.Trim, 0)

        mdcResultado = mintTiempoH
        mdcResultado = mdcResultado + (mintTiempoM / 60)
        mdcResultado = mdcResultado + (mintTiempoS / 60) / 60

        lblResultado.Text = Math.Round(mdcResultado, 4)

    End Sub

    Private Sub CamposDeTextoKAC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioXKL.GotFocus, txtPrecio.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
        sender.selectall()
    End Sub

    Private Sub CamposDeTextoKAC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecioXKL.KeyPress, txtPrecio.KeyPress
        Dim button As Short = Asc(UCase(e.KeyChar))

        Select Case button
            Case Keys.Escape
                Me.Hide()

            Case Keys.Enter
                If sender.name = "txtPrecioXKL" Then
                    txtPrecio.Focus()
                ElseIf sender.name = "txtPrecio" Then
                    btnAceptar.Focus()
                End If

            Case oProcGenerales.SoloNumeros(button, True)

            Case Else
                e.Handled = True
        End Select

    End Sub

    Private Sub CamposDeTextoKAC_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioXKL.LostFocus, txtPrecio.LostFocus
        ' Both branches make the same call, so either field is reformatted as currency when it
        ' loses focus, and then its background is reset to white.
        Select Case sender.name
            Case "txtPrecioXKL"
                oProcGenerales.AplicaFormatoDeMoneda(sender, sender.text)

            Case "txtPrecio"
                oProcGenerales.AplicaFormatoDeMoneda(sender, sender.text)

        End Select
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)

    End Sub

    Private Sub CamposDeTextoKAC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioXKL.TextChanged, txtPrecio.TextChanged
        VerificaValoresIntroducidosKAC(sender)
    End Sub

    ''' <summary>
    ''' The result is price divided by price per unit, e.g. 50.00 / 20.00 = 2.5; it stays 0 while
    ''' the price per unit is zero or negative, which keeps the division away from zero.
    ''' </summary>
    Private Sub VerificaValoresIntroducidosKAC(ByRef CuadroDeTexto As TextBox)
        Dim mdcResultado As Decimal = 0
        Dim mdcPrecioXKL As Decimal = 0
        Dim mdcPrecio As Decimal = 0

        mdcPrecioXKL = IIf(IsNumeric(txtPrecioXKL.Text), txtPrecioXKL.Text.Trim, 0)
        mdcPrecio = IIf(IsNumeric(txtPrecio.Text), txtPrecio.Text.Trim, 0)

        If mdcPrecioXKL > 0 Then
            mdcResultado = mdcPrecio * 1 / mdcPrecioXKL
        End If

        lblResultado.Text = Math.Round(mdcResultado, 4)

    End Sub


    ''' <summary>
    ''' The stored value is the index among the currently visible tabs, so it points to a different
    ''' page if the visible set changes before the next Load.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        SaveSetting("AVI5", "CNFG", "Convertidor", tcConvertidores.SelectedIndex)

        ' "A" replaces the "S" that InicializarCampos writes, so txtSalir shows whether the form
        ' was closed through Aceptar or hidden with Escape.
        txtSalir.Text = "A"
        Me.Hide()
    End Sub

    Private Sub frmConvertidor_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        InicializarCampos()
        ' Settings are read after InicializarCampos and before the tab index is restored, so the
        ' hidden pages are already removed when the saved index is applied.
        PestañaSV = GetSetting("AVI5", "CNFG", "ConvSV", "1")
        PestañaTC = GetSetting("AVI5", "CNFG", "ConvTC", "1")
        PestañaKLI = GetSetting("AVI5", "CNFG", "ConvKLI", "1")
        ConfiguraPestañasVisibles()
        ' The default "0" picks the first visible tab; a change of index also raises the Selected
        ' event, which resets the fields and sets the focus again.
        tcConvertidores.SelectedIndex = GetSetting("AVI5", "CNFG", "Convertidor", "0")
        ColocarFoco()

    End Sub

    Private Sub ConfiguraPestañasVisibles()
        ' A page is hidden by detaching it from the TabControl; attaching it again adds it after
        ' the pages already shown, so tab positions can change.
        If PestañaSV Then tpSV.Parent = tcConvertidores Else tpSV.Parent = Nothing
        If PestañaTC Then tpTC.Parent = tcConvertidores Else tpTC.Parent = Nothing
        If PestañaKLI Then tpKLI.Parent = tcConvertidores Else tpKLI.Parent = Nothing

        tsmiSV.Checked = PestañaSV
        tsmiTC.Checked = PestañaTC
        tsmiKLI.Checked = PestañaKLI
    End Sub
    ''' <summary>
    ''' Each assignment fires that box's TextChanged recalculation; lblResultado is set last so the
    ''' label ends as "0.000" whatever those recalculations wrote.
    ''' </summary>
    Private Sub InicializarCampos()
        txtSalir.Text = "S"
        txtLado1.Text = "0.000"
        txtLado2.Text = "0.000"
        txtLado3.Text = "0.000"
        txtHoras.Text = "00"
        txtMinutos.Text = "00"
        txtSegundos.Text = "00"
        txtPrecioXKL.Text = "0.00"
        txtPrecio.Text = "0.00"
        lblResultado.Text = "0.000"
    End Sub

    ''' <summary>
    ''' Switching tabs clears the values of every tab, not only the one left.
    ''' </summary>
    Private Sub TabControl1_Selected(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcConvertidores.Selected
        InicializarCampos()
        ColocarFoco()
    End Sub

    Private Sub ColocarFoco()
        ' The selected page decides the field, whatever its position among the tabs.
        If tcConvertidores.SelectedTab Is tpSV Then
            txtLado1.Focus()
        ElseIf tcConvertidores.SelectedTab Is tpTC Then
            txtHoras.Focus()
        ElseIf tcConvertidores.SelectedTab Is tpKLI Then
            txtPrecioXKL.Focus()
        End If
    End Sub

    Private Sub tsmiSV_Click(sender As Object, e As EventArgs) Handles tsmiSV.Click
        ' The menu item's Checked state, as it is when the handler runs, decides whether the page
        ' is attached, and is saved as "1" or "0" for the next Load.
        If tsmiSV.Checked Then tpSV.Parent = tcConvertidores Else tpSV.Parent = Nothing

        SaveSetting("AVI5", "CNFG", "ConvSV", IIf(tsmiSV.Checked, "1", "0"))

    End Sub

    Private Sub tsmiTC_Click(sender As Object, e As EventArgs) Handles tsmiTC.Click
        If tsmiTC.Checked Then tpTC.Parent = tcConvertidores Else tpTC.Parent = Nothing

        SaveSetting("AVI5", "CNFG", "ConvTC", IIf(tsmiTC.Checked, "1", "0"))

    End Sub

    Private Sub tsmiKLI_Click(sender As Object, e As EventArgs) Handles tsmiKLI.Click
        If tsmiKLI.Checked Then tpKLI.Parent = tcConvertidores Else tpKLI.Parent = Nothing

        SaveSetting("AVI5", "CNFG", "ConvKLI", IIf(tsmiKLI.Checked, "1", "0"))

    End Sub

End Class
