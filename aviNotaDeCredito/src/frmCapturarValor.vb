' Captura del importe de una factura de la nota de crédito (ucNotaDeCredito, columna gfsImporte).
''' <summary>
''' Pide un valor partiendo de ValorEstablecido; SeleccionDeIngreso "P" lo pide como importe en pesos. Aceptar deja el
''' valor escrito en ValorEstablecido y "A" en tbSalir; cerrar o cancelar deja "S" y el valor como estaba.
''' </summary>
Public Class frmCapturarValor
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales

    Public Property SeleccionDeIngreso As String = ""
    Public Property ValorEstablecido As Decimal = 0

    Private Sub frmCapturarValor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        tbSalir.Text = "S"
        lblValor.Text = If(SeleccionDeIngreso = "P", "Importe en pesos:", "Valor:")
        txtValor.Text = Format(ValorEstablecido, "###,###,###,##0.00")
        txtValor.SelectAll()
    End Sub

    Private Sub txtValor_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtValor.KeyPress
        ' Enter acepta (AcceptButton); de lo demás solo pasan números, punto y retroceso.
        If oProcGenerales.SoloNumeros(CShort(Asc(e.KeyChar)), True) = 0 Then e.Handled = True
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        ValorEstablecido = If(IsNumeric(txtValor.Text), CDec(txtValor.Text), 0)
        tbSalir.Text = "A"
        Me.Hide()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelar.Click
        Me.Hide()
    End Sub
End Class
