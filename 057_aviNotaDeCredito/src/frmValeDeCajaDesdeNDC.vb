''' <summary>
''' Layout lives in the designer part; the hosted panel starts with empty connection values.
''' </summary>
Public Class frmValeDeCajaDesdeNDC

End Class
