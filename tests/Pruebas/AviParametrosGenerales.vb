Imports System.IO
Imports AviParametrosGenerales

''' <summary>
''' Parámetros generales (AviParametrosGenerales): grabar los parámetros y el servidor de correo, y la prueba de envío de
''' correo por el servidor de stubs/Correo (puerto, usuario y contraseña de SMTP_PORT, SMTP_USUARIO y
''' SMTP_PASSWORD; buzón en AVI_CORREO_DIR).
''' </summary>
Public Class PruebasParametrosGenerales

    ''' <summary>
    ''' Returns the environment variable only when it is set; an unset variable (Nothing) falls back
    ''' to the default, but a variable set to an empty string is kept.
    ''' </summary>
    Private Shared Function Variable(Nombre As String, Predeterminado As String) As String
        Return If(Environment.GetEnvironmentVariable(Nombre), Predeterminado)
    End Function

    ''' <summary>
    ''' Each call opens a fresh screen from the menu, so tests that reopen it read back what was
    ''' stored rather than the earlier screen's state.
    ''' </summary>
    Private Shared Function AbrirParametros() As Control
        Return AbrirDesdeElMenu("Configuración", "Parámetros generales")
    End Function

    ''' <summary>Abre la pantalla, la pone en edición y escribe el servidor de correo de esta máquina.</summary>
    Private Shared Function CapturarServidorDeCorreo(Password As String) As Control
        Dim uc = AbrirParametros()
        ' Modificar is pressed only when enabled, so the helper works whether or not the screen
        ' opens already editable.
        If Ctl(Of Button)(uc, "btnModificar").Enabled Then Pulsar(uc, "btnModificar")
        Escribir(uc, "tbServidorSMTP", "127.0.0.1")
        Escribir(uc, "tbUsuarioSMTP", Variable("SMTP_USUARIO", "avi@localhost"))
        Escribir(uc, "tbPasswordSMTP", Password)
        Escribir(uc, "tbPuertoSMTP", Variable("SMTP_PORT", "2525"))
        Return uc
    End Function

    <Fact>
    Public Sub GrabaLosParametrosYCancelarVuelveALosGrabados()
        Dim uc = CapturarServidorDeCorreo("secreto")
        Ctl(Of CheckBox)(uc, "chbSeleccionarAlmacen").Checked = True
        Ctl(Of CheckBox)(uc, "chbMargenDeUtilidad").Checked = True
        Pulsar(uc, "btnAceptar")
        ' A successful save shows no message at all.
        Assert.Empty(Mensajes)

        ' Reopening checks that the password, port and both check boxes were stored.
        uc = AbrirParametros()
        Assert.True(Ctl(Of Button)(uc, "btnModificar").Enabled)
        Assert.Equal("Si", Ctl(Of CheckBox)(uc, "chbMargenDeUtilidad").Text)
        Assert.True(Ctl(Of CheckBox)(uc, "chbSeleccionarAlmacen").Checked)
        Assert.Equal("secreto", Ctl(Of TextBox)(uc, "tbPasswordSMTP").Text)
        Assert.Equal(Variable("SMTP_PORT", "2525"), Ctl(Of TextBox)(uc, "tbPuertoSMTP").Text)

        Pulsar(uc, "btnModificar")
        Escribir(uc, "tbPuertoSMTP", "9999")
        Pulsar(uc, "btnCancelar")
        ' Cancel restores the stored port (2525 when SMTP_PORT is unset), not the 9999 just typed,
        ' and leaves the field read-only again.
        Assert.Equal(Variable("SMTP_PORT", "2525"), Ctl(Of TextBox)(uc, "tbPuertoSMTP").Text)
        Assert.False(Ctl(Of TextBox)(uc, "tbPuertoSMTP").Enabled)
    End Sub

    ''' <summary>Manda el correo de prueba con dos archivos adjuntos; devuelve los correos nuevos del buzón.</summary>
    Private Shared Function EnviarCorreoDePrueba(Password As String, Asunto As String) As String()
        Dim Buzon = Path.Combine(Variable("AVI_CORREO_DIR", "/tmp/avi-correo"), "buzon")
        ' Snapshot of the mailbox taken before sending, so the new mail is whatever files appear
        ' afterwards.
        Dim Antes = Directory.GetFiles(Buzon)
        ' Attachments are named after the unique subject, so their filenames can be matched in the
        ' raw message.
        Dim PDF = Path.Combine(Path.GetTempPath(), Asunto & ".pdf"), XML = Path.Combine(Path.GetTempPath(), Asunto & ".xml")
        File.WriteAllText(PDF, "%PDF-1.4")
        File.WriteAllText(XML, "<Comprobante/>")
        Dim uc = CapturarServidorDeCorreo(Password)
        ' The handler must be registered before the click on btnProbarEnvioDeCorreo that opens the
        ' form; BeginInvoke posts the filling to the form's message loop instead of running it
        ' inside the handler.
        CuandoSeAbra(Of frmPruebaEnvioDeCorreo)(
            Sub(f) f.BeginInvoke(
                Sub()
                    Escribir(f, "tbAsunto", Asunto)
                    Escribir(f, "tbDestinatario", "cliente@example.com")
                    Escribir(f, "tbMensaje", "Factura de prueba")
                    Escribir(f, "tbArchivoPDF", PDF)
                    Escribir(f, "tbArchivoXML", XML)
                    Pulsar(f, "tbEnviar")
                    ' Closing the form lets the click on btnProbarEnvioDeCorreo finish.
                    f.Close()
                End Sub))
        Pulsar(uc, "btnProbarEnvioDeCorreo")
        ' Except drops the files that were already there, and each remaining file is returned as
        ' its full text.
        Return Directory.GetFiles(Buzon).Except(Antes).Select(Function(a) File.ReadAllText(a)).ToArray()
    End Function

    <Fact>
    Public Sub EnviaElCorreoDePruebaConLosDatosDeLaPantalla()
        Dim Asunto = "Prueba" & Guid.NewGuid().ToString("N")
        ' Assert.Single fails unless exactly one new message reached the mailbox.
        Dim Correo = Assert.Single(EnviarCorreoDePrueba(Variable("SMTP_PASSWORD", "avi"), Asunto))
        Assert.Equal({"Correo enviado!"}, Mensajes)
        Assert.Contains("Subject: " & Asunto, Correo)
        Assert.Contains("filename=" & Asunto & ".pdf", Correo)
        Assert.Contains("filename=" & Asunto & ".xml", Correo)
    End Sub

    <Fact>
    Public Sub ConContrasenaEquivocadaElCorreoNoSeEnvia()
        ' A rejected login leaves the mailbox unchanged, so no new files are found.
        Assert.Empty(EnviarCorreoDePrueba("equivocada", "Prueba" & Guid.NewGuid().ToString("N")))
        ' El aviso dice también por qué no se envió.
        Assert.StartsWith("El correo no ha sido enviado!" & vbCrLf, Assert.Single(Mensajes))
    End Sub
End Class
