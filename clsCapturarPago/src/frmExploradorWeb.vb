''' <summary>
''' In-app browser window: InicializarControl opens the address written in txtURL; Ir opens the one
''' typed there.
''' </summary>
Public Class frmExploradorWeb

    Public Sub InicializarControl()
        If txtURL.Text.Trim > "" Then wbNavegador.Navigate(txtURL.Text.Trim)
    End Sub

    Private Sub btnIr_Click(sender As Object, e As EventArgs) Handles btnIr.Click
        InicializarControl()
    End Sub
End Class
