Partial Public Class ucCuentasPorPagar
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer

    Dim pServidor As String = ""
    Dim pBaseDeDatos As String = ""
    Dim pAlmacen As Integer = 0
    Dim pNombreDeUsuario As String = ""
    Dim pCuenta As Integer = 0
    Dim pCuentaCancelada As Boolean = False
    Dim pPersonaFoM As String = ""
    Dim CargandoInformacion As Boolean = False

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose, never from the
            ' finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base control is still released even if disposing the component
            ' list throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
