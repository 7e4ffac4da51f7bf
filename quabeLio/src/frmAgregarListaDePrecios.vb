''' <summary>
''' Declares a class with no fields, properties, methods or event handlers.
''' </summary>
Public Class frmAgregarListaDePrecios

End Class
