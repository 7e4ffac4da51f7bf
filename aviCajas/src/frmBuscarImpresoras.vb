' Lists installed printer names in a grid, numbered from 1, and on double-click stores the name in
' the row last entered into ImpresoraSeleccionada and hides the form. EnterCell records the
' selected row in Renglon, which the double-click handler then reads.
Imports System.Drawing.Printing

Public Class frmBuscarImpresoras

    ''' <summary>
    ''' Stays Nothing until a row is double-clicked, then holds that row's printer name.
    ''' </summary>
    Public ImpresoraSeleccionada As Object = Nothing
    Dim Renglon As Integer = 0, Columna As Integer = 0
    Private Const fg_Numero As Integer = 0
    Private Const fg_Descripcion As Integer = 1
    Private Const fg_Columnas As Integer = 2

    Private Sub frmBuscarImpresoras_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim No As Integer = 0
        Dim fila() As Object
        Dim Nombre As String
        Dim ImpresoraPredeterminada As PrinterSettings
        ' Keeps only the first row, dropping entries from any earlier load.
        fgImpresoras.Rows.Count = 1
        For Each Nombre In PrinterSettings.InstalledPrinters
            ImpresoraPredeterminada = New PrinterSettings
            ReDim fila(fg_Columnas)
            No = No + 1

            fgImpresoras.AddItem(fila)
            ' Rows.Count - 1 addresses the row AddItem just appended, so the third printer gets
            ' number 3 in row 3.
            fgImpresoras(fgImpresoras.Rows.Count - 1, fg_Numero) = No
            fgImpresoras(fgImpresoras.Rows.Count - 1, fg_Descripcion) = Nombre
        Next

    End Sub

    Private Sub fgImpresoras_DoubleClick(sender As Object, e As System.EventArgs) Handles fgImpresoras.DoubleClick
        ImpresoraSeleccionada = fgImpresoras(Renglon, fg_Descripcion)
        Me.Hide()
    End Sub

    Private Sub fgImpresoras_EnterCell(sender As Object, e As System.EventArgs) Handles fgImpresoras.EnterCell
        Renglon = fgImpresoras.RowSel
    End Sub

End Class
