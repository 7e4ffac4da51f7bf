' Hides the form when its search control finishes a selection or when Escape is pressed; only the
' Escape path sets CerrarPorEscape to True.
Imports clsBuscarCodProdSAT.SeleccionTerminadaEventArgs

Public Class frmBuscarClaveProductoSAT

    Private Sub UcBuscarCodProdSAT1_SeleccionTerminada(ByVal Sender As Object, ByVal e As clsBuscarCodProdSAT.SeleccionTerminadaEventArgs) Handles UcBuscarCodProdSAT1.SeleccionTerminada
        Hide()
    End Sub

    Private Sub frmBuscarClaveProductoSAT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True
    End Sub

    Private Sub frmBuscarProducto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim TeclaPresionada As Int16 = Asc(e.KeyChar)
        ' Asc returns 27 for the Escape character, which equals ConsoleKey.Escape, so the enum
        ' works here as a character code.
        If TeclaPresionada = ConsoleKey.Escape Then
            mdlDefinicionesGlobales.CerrarPorEscape = True
            Hide()
        End If
    End Sub

End Class
