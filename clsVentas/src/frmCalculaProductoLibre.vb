''' <summary>
''' Hides the form and releases it when its embedded control raises CerrarElControl.
''' </summary>
Public Class frmCalculaProductoLibre
    Private Sub UcCalculaProductoLibre1_CerrarElControl() Handles UcCalculaProductoLibre1.CerrarElControl
        Me.Hide()
        MyBase.Dispose()
    End Sub
End Class
