''' <summary>
''' Hosts ucCapturaDePago for clsCapturaDePago. The control raises SalirDePagos only after a valid
''' Registrar, so a window closed without registering leaves CodigoDeFin at "CANCELADO".
''' </summary>
Public Class frmCapturaDePago

    ''' <summary>
    ''' Hides instead of closing so the captured values stay readable after ShowDialog.
    ''' </summary>
    Private Sub UcCapturaDePago1_SalirDePagos() Handles UcCapturaDePago1.SalirDePagos
        Me.Hide()
    End Sub
End Class
