''' <summary>
''' Captura libre del precio de un producto que no lo tiene en las listas (frmCalculaProductoLibre, desde la caja y el
''' cotizador): su descripción, cantidad y precio por unidad con impuestos, que se toma con el IVA de la configuración
''' (AVI5\CNFG IVA, CVEIMPIVA, PORIMPIVA). Aceptar deja en las propiedades los importes por unidad y del renglón y el
''' detalle del IVA trasladado (nombre, tasa, importe, clave y clave de la tasa); Cancelar deja TotalGlobal en 0. Ambos
''' piden cerrar con CerrarElControl.
''' </summary>
Public Class ucCalculaProductoLibre

    Public Event CerrarElControl()

    Public Property BaseDeDatos As String
    Public Property Servidor As String
    Public Property Producto As String
    Public Property Descripcion As String
    Public Property Cantidad As Decimal
    Public Property PrecioPorUnidad As Decimal
    Public Property PrecioPorUnidadSI As Decimal
    Public Property ImpRetPU As Decimal
    Public Property ImpTraPU As Decimal
    Public Property ImpRetG As Decimal
    Public Property ImpTraG As Decimal
    Public Property DetImpRet As Object(,)
    Public Property DetImpTra As Object(,)
    Public Property TotalGlobal As Decimal
    Public Property TotalGlobalSI As Decimal
    Public Property Descuento As Decimal
    Public Property ImporteDescontado As Decimal
    Public Property AportacionExcenta As Decimal
    Public Property ValorEnPuntos As Decimal

    Public Sub InicializarElControl()
        txtProducto.Text = Producto
        txtDescripcion.Text = Descripcion
        txtCantidad.Text = Format(IIf(Cantidad > 0, Cantidad, 1), "##,###,##0.000")
        txtPrecio.Text = Format(PrecioPorUnidad, "###,###,##0.00")
        txtIVA.Text = GetSetting("AVI5", "CNFG", "IVA", "16")
        MostrarTotal()
        ActiveControl = txtPrecio
    End Sub

    Private Sub Importes_TextChanged(sender As Object, e As EventArgs) Handles txtCantidad.TextChanged, txtPrecio.TextChanged
        MostrarTotal()
    End Sub

    Private Sub MostrarTotal()
        txtTotal.Text = Format(IIf(IsNumeric(txtCantidad.Text) And IsNumeric(txtPrecio.Text), Val(txtCantidad.Text.Replace(",", "")) * Val(txtPrecio.Text.Replace(",", "")), 0), "$###,###,##0.00")
    End Sub

    Private Sub Campos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescripcion.KeyPress, txtCantidad.KeyPress, txtPrecio.KeyPress, txtIVA.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            If sender Is txtIVA Then btnAceptar.PerformClick() Else SelectNextControl(sender, True, True, False, True)
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            btnCancelar.PerformClick()
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If txtDescripcion.Text.Trim = "" Or Not IsNumeric(txtCantidad.Text) Or Not IsNumeric(txtPrecio.Text) Or Not IsNumeric(txtIVA.Text) Then
            MsgBox("Indique la descripcion, la cantidad, el precio y el porcentaje de IVA del producto.", MsgBoxStyle.Exclamation, "PRECIO DEL PRODUCTO")
            Exit Sub
        End If
        If CDec(txtCantidad.Text) <= 0 Or CDec(txtPrecio.Text) <= 0 Then
            MsgBox("La cantidad y el precio deben ser mayores a cero.", MsgBoxStyle.Exclamation, "PRECIO DEL PRODUCTO")
            Exit Sub
        End If
        Dim Factor As Decimal = 1 + CDec(txtIVA.Text) / 100

        Descripcion = txtDescripcion.Text.Trim
        Cantidad = CDec(txtCantidad.Text)
        PrecioPorUnidad = CDec(txtPrecio.Text)
        PrecioPorUnidadSI = Math.Round(PrecioPorUnidad / Factor, 6)
        ImpTraPU = Math.Round(PrecioPorUnidad - PrecioPorUnidadSI, 6)
        ImpRetPU = 0
        ' El IVA se saca del importe del renglón, como en la captura del precio con IVA de la caja.
        TotalGlobal = Math.Round(PrecioPorUnidad * Cantidad, 6)
        ImpTraG = Math.Round(TotalGlobal - TotalGlobal / Factor, 6)
        TotalGlobalSI = Math.Round(TotalGlobal - ImpTraG, 6)
        ImpRetG = 0
        Descuento = 0
        ImporteDescontado = 0
        AportacionExcenta = 0
        ValorEnPuntos = 0
        DetImpRet = New Object(4, 0) {{""}, {0}, {0}, {""}, {0}}
        If ImpTraG > 0 Then
            DetImpTra = New Object(4, 0) {{"IVA"}, {CDec(txtIVA.Text)}, {ImpTraG}, {GetSetting("AVI5", "CNFG", "CVEIMPIVA", "002")},
                                          {CInt(GetSetting("AVI5", "CNFG", "PORIMPIVA", "2"))}}
        Else
            DetImpTra = New Object(4, 0) {{""}, {0}, {0}, {""}, {0}}
        End If
        RaiseEvent CerrarElControl()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        TotalGlobal = 0
        RaiseEvent CerrarElControl()
    End Sub
End Class
