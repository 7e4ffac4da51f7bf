''' <summary>
''' Hides the form when its embedded control raises EventoSalir or CerrarElControl.
''' </summary>
Public Class frmClientes
    Private Sub UcClientes1_EventoSalir() Handles UcClientes1.EventoSalir, UcClientes1.CerrarElControl
        Me.Hide()
    End Sub
End Class
