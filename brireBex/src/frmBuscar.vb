' Shows the UcBuscar1 search control and hides the form when a selection finishes or Escape is
' pressed.
Option Explicit On

Public Class frmBuscar
    Private Sub UcBuscar1_SeleccionTerminada() Handles UcBuscar1.SeleccionTerminada
        Me.Hide()
        ' After a selection the form is disposed, while Escape only hides it.
        Me.Dispose()
    End Sub

    Private Sub frmBuscar_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Lets the form receive keystrokes before the focused control, so Escape works from
        ' anywhere.
        Me.KeyPreview = True
    End Sub

    Private Sub frmBuscar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Dim iKeySel As Short

        iKeySel = Asc(e.KeyChar)
        If iKeySel = 27 Then
            Me.Hide()
        End If
    End Sub
End Class
