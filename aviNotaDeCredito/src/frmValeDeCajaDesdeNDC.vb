''' <summary>
''' Layout lives in the designer part; the hosted panel starts with empty connection values.
''' </summary>
Public Class frmValeDeCajaDesdeNDC

    ''' <summary>The voucher saved here; ucNotaDeCredito reads it when the Tag is "1".</summary>
    Public ValeDeCaja As Int64 = 0

    ''' <summary>
    ''' A saved voucher ends the dialog with the Tag that tells ucNotaDeCredito to save and apply the note.
    ''' </summary>
    Private Sub UcValeDeCaja1_ValeDeCajaGrabado(ByVal Vale As Int64) Handles UcValeDeCaja1.ValeDeCajaGrabado
        ValeDeCaja = Vale
        Me.Tag = "1"
        Me.Close()
    End Sub
End Class
