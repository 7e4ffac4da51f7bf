''' <summary>
''' Shows a calendar preset to the current date when loading. The Accept button writes "A" into
''' txtSalir and the Exit button writes "S" before hiding the form, so that whoever opened it can
''' tell which button closed it by reading txtSalir.
''' </summary>
Public Class frmCalendario

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Me.txtSalir.Text = "A"
        Me.Hide()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.txtSalir.Text = "S"
        Me.Hide()
    End Sub

    Private Sub frmCalendario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.calCalendario.SetDate(Now)
    End Sub

    Private Sub calCalendario_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles calCalendario.DateChanged

    End Sub
End Class
