''' <summary>
''' Hosts ucCapturaDePagoCXP for clsCapturaDePagoCXP. The control closes only after a saved payment,
''' so CodigoDeFin stays "CANCELADO" when the window is closed without saving.
''' </summary>
Public Class frmCapturaDePagoCXP
    Friend CodigoDeFin As String = "CANCELADO"

    ''' <summary>
    ''' Hides instead of closing so the captured values stay readable after ShowDialog.
    ''' </summary>
    Private Sub UcCapturaDePagoCXP1_CerrarElControl() Handles UcCapturaDePagoCXP1.CerrarElControl
        CodigoDeFin = "NORMAL"
        Me.Hide()
    End Sub
End Class
