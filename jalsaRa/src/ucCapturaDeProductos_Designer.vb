Partial Class ucCapturaDeProductos
    Inherits System.Windows.Forms.UserControl

End Class
