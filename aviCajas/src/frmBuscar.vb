''' <summary>
''' Hides the form when the embedded UcBuscar1 control raises SeleccionTerminada or when Escape
''' (ASCII 27) is pressed; KeyPreview lets the form see key presses before its child controls.
''' </summary>
Public Class frmBuscar

    Private Sub UcBuscar1_SeleccionTerminada() Handles UcBuscar1.SeleccionTerminada
        Me.Hide()
    End Sub

    Private Sub frmBuscar_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True
    End Sub

    Private Sub frmBuscar_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Hide()
    End Sub
End Class
