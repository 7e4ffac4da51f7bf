''' <summary>
''' Hides the form, without closing or disposing it, when the embedded UcFacturaDirecta1 raises
''' SalirDeFacturaDirecta.
''' </summary>
Public Class frmImprimirFacturaDirecta

  Private Sub UcFacturaDirecta1_SalirDeFacturaDirecta() Handles UcFacturaDirecta1.SalirDeFacturaDirecta
    Me.Hide()
  End Sub
End Class
