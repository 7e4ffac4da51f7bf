''' <summary>
''' Collects a reason from the user. Each edit updates a counter of trimmed characters and enables
''' Accept only when that count is above zero. Accept stores the trimmed text in Motivo, sets
''' txtSalir to "A" and hides the form instead of closing it, so the caller can still read Motivo.
''' Load clears the box and disables Accept.
''' </summary>
Public Class frmMotivo
    Private _Motivo As String = ""
    Public Property Motivo() As String
        Get
            Return _Motivo
        End Get
        Set(ByVal value As String)
            _Motivo = value
        End Set
    End Property
    Private Sub txtMotivo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMotivo.TextChanged
        Dim Longitud As Integer = 0
        Try
            ' Trimming means text of only spaces counts as 0 and keeps Accept disabled; "  ab "
            ' shows "(2/150)".
            Longitud = Len(txtMotivo.Text.Trim)
            lblContador.Text = "(" & Longitud & "/150)"
        Catch ex As Exception

        End Try
        If Longitud > 0 Then
            btnAceptar.Enabled = True
        Else
            btnAceptar.Enabled = False
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        txtSalir.Text = "A"
        Motivo = txtMotivo.Text.Trim
        Me.Hide()
    End Sub

    Private Sub frmMotivo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtMotivo.Text = ""
        btnAceptar.Enabled = False
    End Sub
End Class
