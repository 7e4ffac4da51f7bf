''' <summary>
''' Hosts UcConsPrecios1 and hides the form when the control's exit event fires. On load it turns on
''' KeyPreview, so Escape (key code 27) hides the form even while the control has focus. It then
''' initializes and focuses the control and sets the width to 1065. That width change raises Resize,
''' which resizes the control to the form's size minus 20 pixels in width and 45 in height.
''' </summary>
Public Class frmConsPrecios

    Private Sub frmConsPrecios_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then
            Me.Hide()
        End If
    End Sub

    Private Sub UcConsPrecios1_btnSalirClick() Handles UcConsPrecios1.btnSalirClick
        Me.Hide()
    End Sub

    Private Sub frmConsPrecios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        UcConsPrecios1.InicializarControl()
        UcConsPrecios1.Focus()
        Me.Width = 1065
    End Sub

    Private Sub frmConsPrecios_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            UcConsPrecios1.Width = Me.Width - 20
            UcConsPrecios1.Height = Me.Height - 45
        Catch ex As Exception

        End Try
    End Sub
End Class
