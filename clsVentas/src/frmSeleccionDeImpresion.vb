''' <summary>
''' Follows two events from UcSeleccionDeImpresion1. SalirDeSeleccionDeImpresion hides the form
''' without closing it, and CambioDeTamaño sets the form's height to the control's height plus 40,
''' so 300 gives 340.
''' </summary>
Public Class frmSeleccionDeImpresion

    Private Sub UcSeleccionDeImpresion1_SalirDeSeleccionDeImpresion() Handles UcSeleccionDeImpresion1.SalirDeSeleccionDeImpresion
        Me.Hide()
    End Sub

    Private Sub UcSeleccionDeImpresion1_CambiarTamañoVertical() Handles UcSeleccionDeImpresion1.CambioDeTamaño
        Me.Height = Me.UcSeleccionDeImpresion1.Height + 40
    End Sub

    Private Sub frmSeleccionDeImpresion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub
End Class
