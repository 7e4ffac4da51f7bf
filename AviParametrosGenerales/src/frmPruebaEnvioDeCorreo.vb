Imports System.Net.Mail

''' <summary>
''' A form for trying out outgoing mail settings by hand. The two browse buttons only write a chosen
''' file path into their text boxes. The send button checks every field, builds a message with both
''' files attached, and sends it through the server, port and credentials typed into the form. A
''' message box reports success or the exception text, and the Finally block releases whatever
''' objects were created before any failure.
''' </summary>
Public Class frmPruebaEnvioDeCorreo

    ''' <summary>
    ''' Stores only the selected path. The file is not opened until sending, so a file that is moved
    ''' afterwards fails at send time instead.
    ''' </summary>
    Private Sub btnBuscarPDF_Click(sender As Object, e As EventArgs) Handles btnBuscarPDF.Click
        Dim fd As OpenFileDialog = New OpenFileDialog()

        fd.InitialDirectory = "c:\"
        fd.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 preselects "All files (*.*)". Any file can stand in for the
        ' PDF even though the first filter lists text files.
        fd.FilterIndex = 2
        ' Puts the process current directory back once the dialog closes, so browsing does not
        ' change later relative paths.
        fd.RestoreDirectory = True

        If fd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                tbArchivoPDF.Text = fd.FileName

            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Same dialog setup as the PDF browser; the result goes to the XML path box.
    ''' </summary>
    Private Sub btnBuscarXML_Click(sender As Object, e As EventArgs) Handles btnBuscarXML.Click
        Dim fd As OpenFileDialog = New OpenFileDialog()

        fd.InitialDirectory = "c:\"
        fd.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        fd.FilterIndex = 2
        fd.RestoreDirectory = True

        If fd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                tbArchivoXML.Text = fd.FileName

            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checks fields in a fixed order and stops at the first blank one. Only the subject, recipient
    ''' and file checks move focus to the related control.
    ''' </summary>
    Private Sub tbEnviar_Click(sender As Object, e As EventArgs) Handles tbEnviar.Click
        If tbServidor.Text.Trim = "" Then
            MsgBox("Debe especificar el nombre del servidor de correo.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERROR PRUEBA DE CORREO")
            Exit Sub
        End If

        If tbUsuario.Text.Trim = "" Then
            MsgBox("Debe especificar el usuario remitente de correo.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERROR PRUEBA DE CORREO")
            Exit Sub
        End If

        If tbPassword.Text.Trim = "" Then
            MsgBox("Debe especificar la contraseña del usuario remitente de correo.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERROR PRUEBA DE CORREO")
            Exit Sub
        End If

        If tbPuerto.Text.Trim = "" Then
            MsgBox("Debe especificar el puerto de envio de correo.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERROR PRUEBA DE CORREO")
            Exit Sub
        End If

        If tbAsunto.Text.Trim = "" Then
            MsgBox("Debe especificar el mensaje motivo del correo.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERROR PRUEBA DE CORREO")
            tbAsunto.Focus()
            Exit Sub
        End If

        If tbDestinatario.Text.Trim = "" Then
            MsgBox("Debe especificar la direccion de correo del destinatario.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERROR PRUEBA DE CORREO")
            tbDestinatario.Focus()
            Exit Sub
        End If

        If tbArchivoPDF.Text.Trim = "" Then
            MsgBox("Debe seleccionar un archivo para simular un PDF.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERROR PRUEBA DE CORREO")
            btnBuscarPDF.Focus()
            Exit Sub
        End If

        If tbArchivoXML.Text.Trim = "" Then
            MsgBox("Debe seleccionar un archivo para simular un XML.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ERROR PRUEBA DE CORREO")
            btnBuscarXML.Focus()
            Exit Sub
        End If

        ' Declared before the Try as Nothing so the Finally block can tell which objects were
        ' actually created.
        Dim AttachedPDFFile As Attachment = Nothing
        Dim AttachedXMLFile As Attachment = Nothing
        Dim message As MailMessage = Nothing
        Dim client As SmtpClient = Nothing

        'Creamos el adjunto para el mensaje
        Try
            ' The Attachment constructor opens the file, so a missing or locked path throws here
            ' and goes to the Catch.
            AttachedPDFFile = New Attachment(tbArchivoPDF.Text.Trim())
            AttachedXMLFile = New Attachment(tbArchivoXML.Text.Trim())

            'Creamos el mensaje y configuramos los parametros
            message = New MailMessage()
            ' The sender text must parse as an address, or MailAddress throws. The same text is
            ' also used as the login user name.
            message.From = New MailAddress(tbUsuario.Text.Trim)
            message.Subject = tbAsunto.Text.Trim
            ' The To collection accepts a comma-separated string, so several recipients can be
            ' entered.
            message.To.Add(tbDestinatario.Text.Trim)
            message.Body = tbMensaje.Text.Trim
            message.Attachments.Add(AttachedPDFFile)
            message.Attachments.Add(AttachedXMLFile)

            'Creamos el cliente de correo
            client = New SmtpClient()
            client.Host = tbServidor.Text.Trim
            ' CInt converts text such as "587" to 587. Non-numeric text throws, and the Catch
            ' reports it like a send failure.
            client.Port = CInt(tbPuerto.Text.Trim)
            client.EnableSsl = False
            client.Credentials = New System.Net.NetworkCredential(tbUsuario.Text.Trim, tbPassword.Text.Trim)

            'Intentamos enviar el correo
            client.Send(message)

            MsgBox("Correo enviado!")
        Catch ex As Exception
            MsgBox("El correo no ha sido enviado!" & vbCrLf & ex.Message)
        Finally
            ' Objects are released in reverse order of creation. Disposing the message also
            ' disposes the attachments it holds.
            If client IsNot Nothing Then client.Dispose()
            If message IsNot Nothing Then message.Dispose()
            If AttachedXMLFile IsNot Nothing Then AttachedXMLFile.Dispose()
            If AttachedPDFFile IsNot Nothing Then AttachedPDFFile.Dispose()
        End Try

    End Sub
End Class
