''' <summary>
''' Declares the form class with no members, so it adds no behaviour.
''' </summary>
Public Class frmNumDeSerie


End Class
