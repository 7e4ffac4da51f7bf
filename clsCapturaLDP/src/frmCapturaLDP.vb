''' <summary>
''' Precio de un producto en una lista de precios, abierto por clsCapturaLDP con los valores del renglón: precio de venta,
''' % de descuento, impuestos, aportación excenta y la vigencia del descuento (fechas o "hasta agotar existencias").
''' Aceptar lo regraba (sp_RegrabarProductoLDP) y deja ResultadoOK en True; Salir cierra sin grabar.
''' </summary>
Public Class frmCapturaLDP
    Dim oMantListasDePrecios As New evdeRia.clsMantListasDePrecios

    Private Sub frmCapturaLDP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AplicarVigenciaDelDescuento()
    End Sub

    ''' <summary>
    ''' Los campos de vigencia se ven cuando hay descuento; el checkbox y las fechas se capturan solo si se asigna
    ''' vigencia al descuento, y las fechas no cuando es "hasta agotar existencias".
    ''' </summary>
    Private Sub AplicarVigenciaDelDescuento()
        MostrarCamposDeVigenciaDeDescuento(Importe(txtDescuento) > 0)
        lblDesde.Visible = dtpHAEDesde.Visible
        lblHasta.Visible = dtpHAEHasta.Visible
        HabilitaCheckBoxHastaAgotarExistencias(chkAsignarDescuento.Checked)
        HabilitaFechaDsdHst(chkAsignarDescuento.Checked, chkAsignarDescuento.Checked And Not chkHastaAgotarExistencias.Checked)
    End Sub

    ''' <summary>
    ''' Precio final = precio de venta menos el % de descuento, más la aportación excenta.
    ''' </summary>
    Private Sub CalcularPrecioFinal()
        txtPrecioFinal.Text = Format(oProcGenerales.PrecioMenosDescuento(Importe(txtPrecioDeVenta), Importe(txtDescuento)) + Importe(txtAportacionExcenta), "###,###,##0.00")
    End Sub

    Private Function Importe(ByVal Texto As TextBox) As Decimal
        If IsNumeric(Texto.Text) Then Return CDec(Texto.Text)
        Return 0
    End Function

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim rsDatos As SqlClient.SqlDataReader = Nothing
        Dim ConVigencia As Boolean = chkAsignarDescuento.Checked And Importe(txtDescuento) > 0
        Dim HastaAgotarExistencias As Boolean = ConVigencia And chkHastaAgotarExistencias.Checked
        Dim VigenciaDesde As String = ""
        Dim VigenciaHasta As String = ""
        Dim ValorEnPuntos As Decimal = 0

        If Importe(txtPrecioDeVenta) <= 0 Then
            MsgBox("Debe especificar un precio de venta", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "PRECIO DE VENTA")
            txtPrecioDeVenta.Focus()
            Exit Sub
        End If
        If ConVigencia And Not HastaAgotarExistencias Then
            If dtpHAEDesde.Value.Date > dtpHAEHasta.Value.Date Then
                MsgBox("La vigencia del descuento termina antes de empezar", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "VIGENCIA DEL DESCUENTO")
                dtpHAEDesde.Focus()
                Exit Sub
            End If
            VigenciaDesde = Format(dtpHAEDesde.Value, "yyyy-MM-dd")
            VigenciaHasta = Format(dtpHAEHasta.Value, "yyyy-MM-dd")
        End If

        ' El valor en puntos no se captura aquí: se conserva el que tiene el producto en la lista.
        rsDatos = oMantListasDePrecios.ConsultaListasDePreciosPorProductoYLista(_BaseDeDatos, _Servidor, txtProducto.Text, CInt(txtListaDePrecios.Text))
        If rsDatos.Read Then ValorEnPuntos = rsDatos("Valor en puntos")
        rsDatos.Close()

        rsDatos = oMantListasDePrecios.RegrabarProductoLDP(_BaseDeDatos, _Servidor, _AplicarCascada, "", txtProducto.Text, CInt(txtListaDePrecios.Text),
                                                           Importe(txtPrecioDeVenta), Importe(txtDescuento),
                                                           IIf(chkGravaImpuestos.Checked, Importe(txtImpuestosRetenidos), 0),
                                                           IIf(chkGravaImpuestos.Checked, Importe(txtImpuestosTrasladados), 0),
                                                           Importe(txtAportacionExcenta), HastaAgotarExistencias, VigenciaDesde, VigenciaHasta, ValorEnPuntos)
        rsDatos.Read()
        ResultadoOK = (rsDatos("Resultado") = "OK")
        If Not ResultadoOK Then
            MsgBox(rsDatos("Codigo de error"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "LISTA DE PRECIOS")
        End If
        rsDatos.Close()
        If ResultadoOK Then Me.Hide()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Desglosa el IVA del precio con descuento; al aceptar, el IVA pasa a impuestos trasladados.
    ''' </summary>
    Private Sub btnDesglosarIVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDesglosarIVA.Click
        Dim fDesglose As New frmDesgloseDeIVA
        ' Después del Load del diálogo, que pone el precio en 0.00.
        AddHandler fDesglose.Load, Sub() fDesglose.txtPrecioDeVenta.Text = Format(oProcGenerales.PrecioMenosDescuento(Importe(txtPrecioDeVenta), Importe(txtDescuento)), "0.00")
        fDesglose.ShowDialog(Me)
        If fDesglose.txtSalir.Text = "A" Then txtImpuestosTrasladados.Text = fDesglose.txtIVA.Text
        fDesglose.Dispose()
    End Sub

    Private Sub chkGravaImpuestos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGravaImpuestos.CheckedChanged
        txtImpuestosRetenidos.Enabled = chkGravaImpuestos.Checked
        txtImpuestosTrasladados.Enabled = chkGravaImpuestos.Checked
        btnDesglosarIVA.Enabled = chkGravaImpuestos.Checked
    End Sub

    Private Sub chkAsignarDescuento_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAsignarDescuento.CheckedChanged, chkHastaAgotarExistencias.CheckedChanged
        AplicarVigenciaDelDescuento()
    End Sub

    Private Sub txtPrecioDeVenta_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioDeVenta.TextChanged, txtDescuento.TextChanged, txtAportacionExcenta.TextChanged
        CalcularPrecioFinal()
        If sender Is txtDescuento Then AplicarVigenciaDelDescuento()
    End Sub

    Private Sub txtPrecioDeVenta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioDeVenta.GotFocus, txtDescuento.GotFocus, txtImpuestosRetenidos.GotFocus, txtImpuestosTrasladados.GotFocus, txtAportacionExcenta.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtPrecioDeVenta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecioDeVenta.KeyPress, txtDescuento.KeyPress, txtImpuestosRetenidos.KeyPress, txtImpuestosTrasladados.KeyPress, txtAportacionExcenta.KeyPress
        If oProcGenerales.SoloNumeros(Asc(e.KeyChar), True) = 0 Then e.Handled = True
    End Sub

    Private Sub txtPrecioDeVenta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecioDeVenta.LostFocus, txtDescuento.LostFocus, txtImpuestosRetenidos.LostFocus, txtImpuestosTrasladados.LostFocus, txtAportacionExcenta.LostFocus
        oProcGenerales.AplicaFormatoDeMoneda(sender, sender.Text)
        oProcGenerales.PintaFondoDelObjeto(sender, SystemColors.Window)
    End Sub
End Class
