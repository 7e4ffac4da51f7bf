' Hides the form when its search control finishes a selection or when Escape is pressed; only
' Escape also sets the global CerrarPorEscape flag.
Imports clsBuscarP.SeleccionTerminadaEventArgs

Public Class frmBuscarProducto

    Private Sub UcBuscarP1_SeleccionTerminada(ByVal Sender As Object, ByVal e As clsBuscarP.SeleccionTerminadaEventArgs) Handles UcBuscarP1.SeleccionTerminada
        Hide()
    End Sub

    Private Sub frmBuscarProducto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' KeyPreview routes keys typed in child controls through the form's KeyPress handler
        ' first, so Escape is caught anywhere on the form.
        Me.KeyPreview = True
    End Sub

    Private Sub frmBuscarProducto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim TeclaPresionada As Int16 = Asc(e.KeyChar)
        If TeclaPresionada = ConsoleKey.Escape Then
            mdlDefinicionesGlobales.CerrarPorEscape = True
            Hide()
        End If
    End Sub

End Class
