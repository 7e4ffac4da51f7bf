''' <summary>
''' Declares an empty class; it holds no members.
''' </summary>
Public Class clsConsTraspasos

End Class
