''' <summary>
''' Hides itself when the embedded control raises SalirDeAddenda, ending the modal ShowDialog.
''' </summary>
Public Class frmAddaRenmeno

    Private Sub UcAddaRenmeno1_SalirDeAddenda() Handles UcAddaRenmeno1.SalirDeAddenda
        Me.Hide()
    End Sub
End Class
