''' <summary>
''' Hosts UcSeleccionDeImpresion1. It hides when the control signals exit, and on its size-change
''' event sets the form's height to the control's height plus 40.
''' </summary>
Public Class frmSeleccionDeImpresion

    Private Sub UcSeleccionDeImpresion1_SalirDeSeleccionDeImpresion() Handles UcSeleccionDeImpresion1.SalirDeSeleccionDeImpresion
        Me.Hide()
    End Sub

    Private Sub UcSeleccionDeImpresion1_CambiarTamañoVertical() Handles UcSeleccionDeImpresion1.CambioDeTamaño
        Me.Height = UcSeleccionDeImpresion1.Height + 40

    End Sub



End Class
