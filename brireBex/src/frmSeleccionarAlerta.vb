' Loads alert rows through clsMantAlertas, using the shared Server and BaseDeDatos, and keeps each
' row's Cliente value in arrCliente. Enter in the grid reuses the double-click handler, and Accept
' hides the form instead of closing it.
Imports evdeRia.clsMantAlertas

Public Class frmSeleccionarAlerta
    Dim arrCliente() As Integer
    Dim oMantAlertas As New evdeRia.clsMantAlertas


    Private Sub dgvAlertasDeCliente_DoubleClick(sender As Object, e As EventArgs) Handles dgvAlertasDeCliente.DoubleClick

    End Sub


    Private Sub dgvAlertasDeCliente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAlertasDeCliente.KeyPress
        ' Code 0 is swallowed; 13 (Enter) calls the double-click handler, so keyboard and mouse
        ' selection follow one path.
        Select Case Asc(e.KeyChar)
            Case 0
                e.Handled = True
            Case 13
                Call dgvAlertasDeCliente_DoubleClick(sender, e)
        End Select
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Me.Hide()
    End Sub

    Private Sub frmSeleccionarAlerta_FormClosing1(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        txtCadena.Text = ""
    End Sub

    Private Sub frmSeleccionarAlerta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call BuscarRegistros()
    End Sub

    Private Sub BuscarRegistros()
        Dim iRenglon As Integer = 0

        dgvAlertasDeCliente.Rows.Clear()
        Dim oDatos As SqlClient.SqlDataReader = Nothing
        Try
            oDatos = oMantAlertas.ConsultaDatosAlertas(BaseDeDatos, Server, 2)
            If oDatos.HasRows Then
                Do While oDatos.Read
                    ' ReDim Preserve grows the array by one per row, so three rows leave indices 0
                    ' to 2; with no rows arrCliente stays Nothing.
                    ReDim Preserve arrCliente(iRenglon)
                    arrCliente(iRenglon) = oDatos.Item("Cliente")
                    iRenglon = iRenglon + 1
                Loop
            End If
        Catch
            MsgBox("No se pudieron obtener los registros.", vbExclamation, "ERROR DE LECTURA")
        Finally
            ' oDatos stays Nothing if the query throws, so the check keeps Close from failing
            ' while still releasing a reader that was opened.
            If oDatos IsNot Nothing Then oDatos.Close()
        End Try
    End Sub


End Class
