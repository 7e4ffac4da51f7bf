''' <summary>
''' Declares the form class, which adds no handlers or members here.
''' </summary>
Public Class frmCambioAEntregar

End Class
