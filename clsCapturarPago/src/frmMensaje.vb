''' <summary>
''' Shows the help text that ucCapturaDePago puts in txtMensaje; Aceptar or Escape closes it.
''' </summary>
Public Class frmMensaje

End Class
