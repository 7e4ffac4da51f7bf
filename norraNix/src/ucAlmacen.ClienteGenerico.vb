' Lets the user choose backup folders for XML and log files, and look up a generic customer and a
' fiscal regime. The two folder buttons share the fbd dialog, resetting it before each use. In the
' customer number box, Enter runs BuscarInformacionClienteGenerico, which fills the name and RFC
' boxes through its ByRef arguments. TextChanged clears those boxes whenever the number is not
' positive. The regime button opens a modal frmBuscar and copies back the chosen key and
' description.
Option Explicit On 

Imports System.Data.SqlClient

Partial Public Class ucAlmacen
    Inherits System.Windows.Forms.UserControl


    Private Sub btnBuscarRutaXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarRutaXML.Click
        Try
            With fbd
                .Reset()
                .Description = " Seleccionar la carpeta de resguardo de XML's"
                .SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
                .ShowNewFolderButton = False
                If .ShowDialog() = DialogResult.OK Then
                    ' Trimming and then appending gives exactly one trailing backslash, so
                    ' "C:\Datos" and "C:\Datos\" both become "C:\Datos\".
                    txtRutaXML.Text = .SelectedPath.TrimEnd("\"c) & "\"
                End If

                .Dispose()
            End With
        Catch ex As Exception
            ' Any failure while setting up or showing the dialog leaves the path box empty.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            txtRutaXML.Text = ""
        End Try

    End Sub

    Private Sub btnBuscarRutaLOGS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarRutaLOGS.Click
        Try
            With fbd
                .Reset()
                .Description = " Seleccionar la carpeta de resguardo de LOG's"
                .SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
                .ShowNewFolderButton = False
                If .ShowDialog() = DialogResult.OK Then
                    txtRutaLOGS.Text = .SelectedPath.TrimEnd("\"c) & "\"
                End If

                .Dispose()
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            txtRutaLOGS.Text = ""
        End Try

    End Sub

    Private Sub txtClienteGenerico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClienteGenerico.KeyPress
        ' Asc of the upper-cased key gives its character code, and 13 is Enter.
        Dim ch As Short = Asc(UCase(e.KeyChar))
        If ch = 13 Then
            If IsNumeric(txtClienteGenerico.Text) Then
                ' Zero or negative numbers skip the lookup entirely.
                If CDbl(txtClienteGenerico.Text) > 0 Then
                    BuscarInformacionClienteGenerico(BaseDeDatos, Servidor, CType(txtClienteGenerico.Text, Integer), txtNombreCteGenerico.Text, txtRFCCteGenerico.Text)
                End If
            End If
        Else
            ' A zero from SoloNumeros marks the key as handled, so the box never receives it.
            ch = oProcGenerales.SoloNumeros(ch, False)
            If ch = 0 Then e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Nombre and RFC are ByRef, so text box properties passed here are written back when the call
    ''' returns.
    ''' </summary>
    Private Function BuscarInformacionClienteGenerico(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Cliente As Integer, Optional ByRef Nombre As String = "", Optional ByRef RFC As String = "") As Boolean
        Dim Resultado As Boolean = False

        Dim drClientes As SqlDataReader = Nothing

        drClientes = oMantClientes.ConsultaDatosClientes(BaseDeDatos, Servidor, Cliente)


        ' With no matching row, Nombre and RFC keep their old values and the result stays False.
        If drClientes.HasRows Then
            ' Only the first row is read, so any extra rows are ignored.
            drClientes.Read()
            Nombre = drClientes("Nombre").ToString.Trim
            RFC = drClientes("RFC").ToString.Trim
            Resultado = True
        End If
        drClientes.Close()
        Return Resultado
    End Function

    Private Sub txtClienteGenerico_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClienteGenerico.TextChanged
        ' Blank, non-numeric, zero or negative text clears both boxes. A positive number keeps the
        ' old values until Enter runs a new lookup.
        If IsNumeric(txtClienteGenerico.Text) Then
            If CDbl(txtClienteGenerico.Text) > 0 Then


            Else
                txtNombreCteGenerico.Text = ""
                txtRFCCteGenerico.Text = ""
            End If
        Else
            txtNombreCteGenerico.Text = ""
            txtRFCCteGenerico.Text = ""
        End If
    End Sub

    Private Sub btnBuscarCteGenerico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuscarCteGenerico.Click

    End Sub

    Private Sub btnBuscarRegimen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuscarRegimen.Click

        Dim frmBuscarGral As New frmBuscar
        With frmBuscarGral
            .UcBuscar1.PersonaFisicaOMoral = PersonaFisicaOMoral

            ' The search always uses the fixed "SAT" database rather than this control's
            ' BaseDeDatos, though it uses the same server.
            .UcBuscar1.BaseDeDatos = "SAT"
            .UcBuscar1.Servidor = Servidor
            .UcBuscar1.TablaOVista = "dbo.SATRegimenFiscal"
            .UcBuscar1.CampoLlave = "RegimenFiscal"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.BuscarPorTelefono = False
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario

            .Visible = False
            ' ShowDialog blocks until the search form closes, so the results below can be read
            ' straight after it.
            .ShowDialog(Me)
            ' Converting NumeroDeRegistro can throw. In that case both regime boxes are cleared
            ' instead.
            Try
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtRegimenFiscal.Text = CType(.UcBuscar1.NumeroDeRegistro, String)
                        txtRegimen.Text = .UcBuscar1.DescripcionDeRegistro
                    End If
                End If
            Catch ex As Exception
                txtRegimenFiscal.Text = ""
                txtRegimen.Text = ""
            End Try
        End With
        ' The form is disposed only after its search control's results have been read.
        frmBuscarGral.Dispose()
    End Sub

End Class
