''' <summary>
''' Hides the form, without closing it, when UcSeleccionDeCotizacion1 raises
''' SalirDeSeleccionDeImpresion.
''' </summary>
Public Class frmSeleccionDeCotizacion

    Private Sub UcSeleccionDeCotizacion1_SalirDeSeleccionDeCotizacion() Handles UcSeleccionDeCotizacion1.SalirDeSeleccionDeImpresion
        Me.Hide()
    End Sub
End Class
