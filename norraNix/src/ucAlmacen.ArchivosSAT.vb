' Lets a warehouse editor pick a logo, look up a warehouse and add financial accounts, and
' prepares the invoicing certificate files that are held in memory. The .key file is turned into
' PEM and the .cer file into base64 by writing a batch file that runs openssl in the utilities
' folder. The .pfx file is read as it is. Each loader copies the chosen file into that folder,
' reads the result into a class byte array (binarioKey, binarioCer or binarioPFX) and deletes the
' work files. Every path is built by joining txtRutaUtilerias.Text with a file name, so that
' folder text must end in a backslash, which btnBuscarRutaUtilerias_Click ensures.
Imports clsProcGenerales
Imports evdeRia
Imports clsBuscar
Imports C1.Win.C1FlexGrid
Imports System.IO

Partial Public Class ucAlmacen
    Inherits System.Windows.Forms.UserControl

#Region "PICTUREBOX Y LOGOTIPO"
    ''' <summary>
    ''' Loads a JPG into pbLogotipo, scaled by CargarImagen to the box's current width and height.
    ''' Anything it throws is only written to the debug output, and the previous image stays.
    ''' </summary>
    Private Sub btnImagenDeArchivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImagenDeArchivo.Click
        Dim iWidth, iHeight As Integer
        Dim rvWidth As Decimal
        Dim wRutaImagen

        iWidth = pbLogotipo.Width
        iHeight = pbLogotipo.Height
        rvWidth = 0.0

        With ofd
            .Filter = "Imagenes JPG *.jpg|*.jpg"
            .FilterIndex = 1
            .FileName = ""
            .ShowDialog()
            ' ShowDialog's result is not checked, so after a cancel the empty FileName set above
            ' is what reaches CargarImagen.
            wRutaImagen = .FileName
        End With
        Try
            With pbLogotipo
                .Image = oProcGenerales.CargarImagen(CStr(wRutaImagen), iWidth, iHeight)
            End With
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub
    Private Sub btnQuitarImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitarImagen.Click
        pbLogotipo.Image = Nothing
    End Sub
    ''' <summary>
    ''' Opens the accounts form for the current warehouse on the same server and database as this
    ''' control. The accounts list is reloaded after the modal form closes, whichever way it was
    ''' closed, and the form is disposed only after that reload.
    ''' </summary>
    Private Sub btnAgregarCuentas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarCuentas.Click
        Dim oCuentas As New frmAgregarCuentasFinancieras
        oCuentas.Servidor = pServidor
        oCuentas.BaseDeDatos = pBaseDeDatos
        oCuentas.Almacen = txtAlmacen.Text
        oCuentas.ShowDialog(Me)
        CargarCuentasFinancieras()
        oCuentas.Dispose()
    End Sub
#End Region

#Region "Componente buscar"
    ''' <summary>
    ''' Opens the generic search form over AVI002ALM, keyed by Almacen with Nombre as the
    ''' description. A positive numeric pick fills both text boxes and runs btnAceptar_Click as if
    ''' the user had pressed it.
    ''' </summary>
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Dim oFormaBuscar As New frmBuscar
        With oFormaBuscar
            With .UcBuscar1
                'Estos dos campos deberan ser la BDD y el SERVIDOR del catalogo principal.
                .BaseDeDatos = BaseDeDatos
                .Servidor = Servidor

                .TablaOVista = "AVI002ALM"
                .CampoLlave = "Almacen"
                .CampoDescripcion = "Nombre"
                .CampoFotografia = Nothing
                .NombreDeUsuario = pNombreDeUsuario
            End With
            .Visible = False 'Esta propiedad siempre en FALSE, para controlar la pantalla desde el formulario y no desde el componente.
            .ShowDialog(Me)
            Try
                ' IsNumeric is tested first so the > 0 comparison only runs on a number. Any
                ' exception on the way clears both text boxes instead of leaving a partial pick.
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtAlmacen.Text = .UcBuscar1.NumeroDeRegistro
                        txtNombre.Text = .UcBuscar1.DescripcionDeRegistro

                        btnAceptar_Click(sender, e)
                    End If
                End If
            Catch ex As Exception
                txtAlmacen.Text = ""
                txtNombre.Text = ""
            End Try
        End With
        oFormaBuscar.Dispose()
    End Sub
#End Region
#Region "SAT"
    ''' <summary>
    ''' Converts the chosen .key file to PEM with openssl and stores the PEM bytes in binarioKey.
    ''' The flow runs in order: ensure the folder exists, pick the file, ask for the password, copy
    ''' the file in, write the batch, run it, check for output, read it, then delete every work
    ''' file.
    ''' </summary>
    Private Sub btnCargarArchivoKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCargarArchivoKey.Click
        Dim wRutaArchivo As String = ""
        Dim wNombreKey As String = ""
        Dim wNombreKeyDer As String = ""

        'CONIDICON PARA CREAR LA CARPETA PARA LAS UTILERIAS
        If txtRutaUtilerias.Text.Trim > "" Then
            If Not System.IO.Directory.Exists(txtRutaUtilerias.Text.Trim) Then
                'la carpeta no exist, se crea
                System.IO.Directory.CreateDirectory(txtRutaUtilerias.Text.Trim)
            End If
        Else
            MsgBox("Debe asignar una carpeta para las utilerias de facturacion. Asignela y vuelva a intentarlo.", MsgBoxStyle.Critical, "CARPETA DE UTLIERIAS")
            Exit Sub
        End If

        With ofd
            .Title = "BUSCAR ARCHIVO .KEY"
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "*.key"
            .Filter = "KEY (*.key)|*.key|Todos los archivos (*.*)|*.*"
            .FilterIndex = 1
            .InitialDirectory = "C:\"
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            wRutaArchivo = .FileName.Trim
            ' InStrRev gives the 1-based position of the last dot, or 0 when the name has none.
            ' For "sello.key" it gives 6.
            Dim wPosicionLetra As Integer = InStrRev(.SafeFileName, ".", -1, CompareMethod.Text)
            ' The PEM keeps the full original name plus ".pem", so "sello.key" becomes
            ' "sello.key.pem". This is the name openssl writes and the one looked up and deleted
            ' later.
            txtNombreArchivoKey.Text = .SafeFileName.Trim & ".pem"
            wNombreKeyDer = .SafeFileName.Trim

            If wPosicionLetra = 0 Then
                MsgBox("El archivo debe ser de tipos .key.", MsgBoxStyle.Critical, "TIPO DE ARCHIVO NO VALIDO")
                Exit Sub
            End If
        End With

        Dim wPassWrd As String = InputBox("Especifique la contraseña de desencriptacion del archivo .key" + vbCrLf + vbCrLf +
                                           "ESTE PROCESO SE EJECUTA SOLO UNA VEZ POR ARCHIVO .KEY" + vbCrLf +
                                           "LA CONTRASEÑA NO SERÁ REGISTRADA EN EL SISTEMA.", "CONTRASEÑA DE APERTURA")
        ' An empty or all-blank answer stops the process, since openssl needs the password to
        ' decrypt the DER key.
        If Len(Trim(wPassWrd)) = 0 Then
            MsgBox("No se especificó la contraseña de apertura del archivo .key", MsgBoxStyle.Critical, "PROCESO CANCELADO")
            Exit Sub
        End If

        ' Overwrite is allowed so that loading the same key again replaces an earlier copy left in
        ' the folder.
        File.Copy(wRutaArchivo.Trim, txtRutaUtilerias.Text & wNombreKeyDer, True)

        ' Any old batch is removed first so the writer starts from an empty file rather than
        ' whatever a previous run left.
        If File.Exists(txtRutaUtilerias.Text.Trim & "GenArchivoPEM.bat") Then
            Kill(txtRutaUtilerias.Text.Trim & "GenArchivoPEM.bat")
        End If
        oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, txtRutaUtilerias.Text.Trim & "GenArchivoPEM.bat")

        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, "@echo off")
        ' The batch changes to the drive root and then to the quoted utilities folder, so the
        ' relative input and output names in the openssl line resolve inside that folder.
        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, "cd\") 'C:
        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, "cd """ & txtRutaUtilerias.Text.Trim & """")
        ' -passin env:PASS_ARCHIVO_KEY makes openssl read the password from an environment
        ' variable, so it never appears in the batch file's text.
        oProcGenerales.EscribirLineaDeTexto(objStreamWriter, "openssl pkcs8 -inform DER -in """ & wNombreKeyDer.Trim & """ -passin env:PASS_ARCHIVO_KEY -out """ & txtNombreArchivoKey.Text.Trim & """")
        oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)

        If Not File.Exists(txtRutaUtilerias.Text.Trim & "GenArchivoPEM.bat") Then
            MsgBox("El archivo GenArchivoPEM.bat no fue creado. Proceso Cancelado", MsgBoxStyle.Critical, "CREACION DE ARCHIVO .BAT")

            Exit Sub
        End If

        ' The variable is set on this process only for the run and removed right after by
        ' assigning Nothing. A child process started meanwhile gets it through its inherited
        ' environment.
        System.Environment.SetEnvironmentVariable("PASS_ARCHIVO_KEY", Trim(wPassWrd))
        Dim ErrorInProc As Integer = oProcGenerales.EjecutarShell(txtRutaUtilerias.Text.Trim & "GenArchivoPEM.bat", "", txtRutaUtilerias.Text.Trim)
        System.Environment.SetEnvironmentVariable("PASS_ARCHIVO_KEY", Nothing)
        ' A positive result from EjecutarShell counts as failure. Zero or a negative value goes on
        ' to the output check.
        If ErrorInProc > 0 Then
            MsgBox("Fallo en el proceso de creacion del desencriptado del archivo .key")
            Exit Sub
        End If

        ' Looks for the file under the name openssl was told to write, which a file system that
        ' tells case apart finds too.
        If Not File.Exists(txtRutaUtilerias.Text.Trim & txtNombreArchivoKey.Text.Trim) Then
            MsgBox("El archivo " & txtNombreArchivoKey.Text.Trim & " no fue creado. Proceso Cancelado", MsgBoxStyle.Critical, "CREACION DE ARCHIVO .PEM")

            Exit Sub
        End If

        ' The copied DER key is deleted once the PEM exists, so only the PEM remains in the
        ' folder.
        File.Delete(txtRutaUtilerias.Text & wNombreKeyDer)
        '-------------------------------------------------------------------------
        wFile = Nothing
        ' The PEM is read whole into binarioKey. The arrays for the .cer and .pfx loaders are
        ' filled the same way.
        wFile = New FileStream(txtRutaUtilerias.Text.Trim & txtNombreArchivoKey.Text.Trim, FileMode.OpenOrCreate, FileAccess.Read)
        binarioKey = New Byte(CInt(wFile.Length)) {}
        wFile.Read(binarioKey, 0, binarioKey.Length)
        wFile.Close()
        '-------------------------------------------------------------------------
        txtArchivoKey.Text = Convert.ToString(binarioKey)
        ' The load button stays disabled until btnQuitarArchivoKey_Click clears the key and
        ' enables it again.
        btnCargarArchivoKey.Enabled = False
        ' The PEM and the batch are deleted after reading, so the key's plain form lives only in
        ' binarioKey.
        Kill(txtRutaUtilerias.Text.Trim & txtNombreArchivoKey.Text.Trim)
        Kill(txtRutaUtilerias.Text.Trim & "GenArchivoPEM.bat")
    End Sub
    ''' <summary>
    ''' Undoes a key load by clearing both text boxes and binarioKey, then enables the load button
    ''' again.
    ''' </summary>
    Private Sub btnQuitarArchivoKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitarArchivoKey.Click
        txtArchivoKey.Text = ""
        txtNombreArchivoKey.Text = ""
        binarioKey = Nothing
        btnCargarArchivoKey.Enabled = True
    End Sub
    ''' <summary>
    ''' Takes the certificate number from the chosen .cer file's name without its extension. For
    ''' "cert01.cer" the dot is at 7 and Mid keeps 6 characters, giving "cert01".
    ''' </summary>
    Private Sub btnBuscarNumeroDeCertificado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarNumeroDeCertificado.Click
        Dim wRutaArchivo As String

        With ofd
            .Title = "BUSCAR ARCHIVO .CER"
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "*.cer"
            .Filter = "CER (*.cer)|*.cer|Todos los archivos (*.*)|*.*"
            .FilterIndex = 1
            .InitialDirectory = "C:\"
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            wRutaArchivo = Mid(.FileName, 1, Len(Trim(.FileName)) - Len(Trim(.FileName)))
            Dim wPosicionLetra As Integer = InStrRev(.SafeFileName, ".", -1, CompareMethod.Text)
            ' Math.Max keeps the length at 0 or more, so a name with no dot gives an empty number
            ' instead of a negative length for Mid.
            Dim wNombreCer As String = Mid(Trim(.SafeFileName), 1, Math.Max(wPosicionLetra - 1, 0))
            txtNumeroDeCertificado.Text = Trim(wNombreCer)

            ' The search button is disabled only after a name with an extension.
            ' btnQuitarNumeroCer_Click enables it again.
            If wPosicionLetra = 0 Then
                MsgBox("El archivo debe ser de tipos .cer.", MsgBoxStyle.Critical, "TIPO DE ARCHIVO NO VALIDO")
            Else
                btnBuscarNumeroDeCertificado.Enabled = False
            End If

        End With
    End Sub
    ''' <summary>
    ''' Follows the same steps as the .key loader, but openssl base64-encodes the .cer file with no
    ''' password. The encoded text goes into binarioCer, and the output is named after the original
    ''' file plus ".txt", so "sello.cer" becomes "sello.cer.txt".
    ''' </summary>
    Private Sub btnCargarArchivoCer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCargarArchivoCer.Click
        Dim wRutaArchivo As String = ""
        Dim wNombreCER As String = ""
        Dim wNumeroCertificado As String = ""
        Dim wExtension As String = ""

        'CONIDICON PARA CREAR LA CARPETA PARA LAS UTILERIAS
        If txtRutaUtilerias.Text.Trim > "" Then
            If Not System.IO.Directory.Exists(txtRutaUtilerias.Text.Trim) Then
                'la carpeta no exist, se crea
                System.IO.Directory.CreateDirectory(txtRutaUtilerias.Text.Trim)
            End If
        Else
            MsgBox("Debe asignar una carpeta para las utilerias de facturacion. Asignela y vuelva a intentarlo.", MsgBoxStyle.Critical, "CARPETA DE UTLIERIAS")
            Exit Sub
        End If

        With ofd
            .Title = "BUSCAR ARCHIVO .cer"
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "*.cer"
            .Filter = "CER (*.cer)|*.cer|Todos los archivos (*.*)|*.*"
            .FilterIndex = 1
            .InitialDirectory = "C:\"
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            wRutaArchivo = .FileName.Trim
            Dim wPosicionLetra As Integer = InStrRev(.SafeFileName, ".", -1, CompareMethod.Text)
            txtNombreArchivoCer.Text = .SafeFileName.Trim & ".txt"
            wNombreCER = .SafeFileName.Trim
            '-------------------------------------------------------------------------
            If wPosicionLetra = 0 Then
                MsgBox("El archivo debe ser de tipos .cer.", MsgBoxStyle.Critical, "TIPO DE ARCHIVO NO VALIDO")
                Exit Sub
            End If
            '-------------------------------------------------------------------------

        End With

        File.Copy(wRutaArchivo.Trim, txtRutaUtilerias.Text & wNombreCER, True)

        ' The old batch was just deleted, so the next check normally holds and a fresh
        ' GenArchivoCER.bat is written.
        If File.Exists(txtRutaUtilerias.Text.Trim & "GenArchivoCER.bat") Then Kill(txtRutaUtilerias.Text.Trim & "GenArchivoCER.bat")

        If Not File.Exists(txtRutaUtilerias.Text.Trim & "GenArchivoCER.bat") Then
            '---------------------------------------------------------------------------------
            oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, txtRutaUtilerias.Text.Trim & "GenArchivoCER.bat")

            oProcGenerales.EscribirLineaDeTexto(objStreamWriter, "@echo off")
            oProcGenerales.EscribirLineaDeTexto(objStreamWriter, "cd\") 'C:
            oProcGenerales.EscribirLineaDeTexto(objStreamWriter, "cd """ & txtRutaUtilerias.Text.Trim & """")
            ' "openssl enc -base64" writes the certificate's bytes as base64 text into the .txt
            ' file named in txtNombreArchivoCer.
            oProcGenerales.EscribirLineaDeTexto(objStreamWriter, "openssl enc -base64 -in """ & wNombreCER.Trim & """ -out """ & txtNombreArchivoCer.Text.Trim & """")

            oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)
        End If

        If Not File.Exists(txtRutaUtilerias.Text.Trim & "GenArchivoCER.bat") Then
            MsgBox("El archivo GenArchivoCER.bat no fue creado. Proceso Cancelado", MsgBoxStyle.Critical, "CREACION DE ARCHIVO .BAT")

            Exit Sub
        End If

        Dim ErrorInProc As Integer = oProcGenerales.EjecutarShell(txtRutaUtilerias.Text.Trim & "GenArchivoCER.bat", "", txtRutaUtilerias.Text.Trim)
        If ErrorInProc > 0 Then
            MsgBox("Fallo en el proceso de creacion del desencriptado del archivo .cer")
            Exit Sub
        End If

        If Not File.Exists(txtRutaUtilerias.Text.Trim & txtNombreArchivoCer.Text.Trim) Then
            MsgBox("El archivo certificado.txt no fue creado. Proceso Cancelado", MsgBoxStyle.Critical, "CREACION DE ARCHIVO .TXT")

            Exit Sub
        End If

        '-------------------------------------------------------------------------
        wFile = Nothing
        wFile = New FileStream(txtRutaUtilerias.Text.Trim & txtNombreArchivoCer.Text.Trim, FileMode.OpenOrCreate, FileAccess.Read)
        binarioCer = New Byte(CInt(wFile.Length)) {}
        wFile.Read(binarioCer, 0, binarioCer.Length)
        wFile.Close()
        '-------------------------------------------------------------------------
        txtArchivoCer.Text = Convert.ToString(binarioCer)
        btnCargarArchivoCer.Enabled = False
        ' Only the .txt output and the batch are deleted here. The copied .cer file is left in the
        ' utilities folder.
        Kill(txtRutaUtilerias.Text.Trim & txtNombreArchivoCer.Text.Trim)
        Kill(txtRutaUtilerias.Text.Trim & "GenArchivoCER.bat")
    End Sub
    ''' <summary>
    ''' Undoes a certificate load by clearing both text boxes and binarioCer, then enables the load
    ''' button again.
    ''' </summary>
    Private Sub btnQuitarArchivoCer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitarArchivoCer.Click
        txtArchivoCer.Text = ""
        txtNombreArchivoCer.Text = ""
        binarioCer = Nothing
        btnCargarArchivoCer.Enabled = True
    End Sub
    ''' <summary>
    ''' Loads the .pfx file as it is, with no conversion and no password. It is copied into the
    ''' utilities folder, read into binarioPFX, and then the copy is deleted.
    ''' </summary>
    Private Sub btnCargarArchivoPFX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCargarArchivoPFX.Click
        Dim wRutaArchivo As String = ""
        Dim wNombrePFX As String = ""
        Dim wNumeroCertificado As String = ""
        Dim wExtension As String = ""

        'CONIDICON PARA CREAR LA CARPETA PARA LAS UTILERIAS
        If txtRutaUtilerias.Text.Trim > "" Then
            If Not System.IO.Directory.Exists(txtRutaUtilerias.Text.Trim) Then
                'la carpeta no exist, se crea
                System.IO.Directory.CreateDirectory(txtRutaUtilerias.Text.Trim)
            End If
        Else
            MsgBox("Debe asignar una carpeta para las utilerias de facturacion. Asignela y vuelva a intentarlo.", MsgBoxStyle.Critical, "CARPETA DE UTLIERIAS")
            Exit Sub
        End If

        With ofd
            .Title = "BUSCAR ARCHIVO .pfx"
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "*.pfx"
            .Filter = "PFX (*.pfx)|*.pfx|Todos los archivos (*.*)|*.*"
            .FilterIndex = 1
            .InitialDirectory = "C:\"
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            wRutaArchivo = .FileName.Trim

            Dim wPosicionLetra As Integer = InStrRev(.SafeFileName, ".", -1, CompareMethod.Text)
            ' The text box holds the plain file name. The existence check below joins it to the
            ' folder, so it must match the copy's name.
            txtNombreArchivoPFX.Text = .SafeFileName.Trim
            wNombrePFX = .SafeFileName.Trim

            If wPosicionLetra = 0 Then
                MsgBox("El archivo debe ser de tipos .pfx.", MsgBoxStyle.Critical, "TIPO DE ARCHIVO NO VALIDO")
                Exit Sub
            End If
        End With

        File.Copy(wRutaArchivo.Trim, txtRutaUtilerias.Text & wNombrePFX, True)

        If Not File.Exists(txtRutaUtilerias.Text.Trim & txtNombreArchivoPFX.Text.Trim) Then
            MsgBox("El archivo pfx no fue localizado. Proceso Cancelado", MsgBoxStyle.Critical, "ARCHIVO .pfx")

            Exit Sub
        End If

        '-------------------------------------------------------------------------
        wFile = Nothing
        wFile = New FileStream(txtRutaUtilerias.Text.Trim & txtNombreArchivoPFX.Text.Trim, FileMode.OpenOrCreate, FileAccess.Read)
        binarioPFX = New Byte(CInt(wFile.Length)) {}
        wFile.Read(binarioPFX, 0, binarioPFX.Length)
        wFile.Close()
        '-------------------------------------------------------------------------
        txtArchivoPFX.Text = Convert.ToString(binarioPFX)
        btnCargarArchivoPFX.Enabled = False
        Kill(txtRutaUtilerias.Text.Trim & txtNombreArchivoPFX.Text.Trim)
    End Sub
    ''' <summary>
    ''' Undoes a PFX load by clearing both text boxes and binarioPFX, then enables the load button
    ''' again.
    ''' </summary>
    Private Sub btnQuitarArchivoPFX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitarArchivoPFX.Click
        txtArchivoPFX.Text = ""
        txtNombreArchivoPFX.Text = ""
        binarioPFX = Nothing
        btnCargarArchivoPFX.Enabled = True
    End Sub

    ''' <summary>
    ''' Lets the user pick the utilities folder, starting from the user's Documents folder, with no
    ''' option to create a new one. Any exception is shown and empties the path.
    ''' </summary>
    Private Sub btnBuscarRutaUtilerias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarRutaUtilerias.Click
        Try
            With fbd
                .Reset()
                .Description = " " + "Seleccionar la carpeta de utilerias para generacion de CFDI"
                .SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
                .ShowNewFolderButton = False
                If .ShowDialog() = DialogResult.OK Then
                    txtRutaUtilerias.Text = .SelectedPath.TrimEnd("\"c) & "\"
                End If
                .Dispose()
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Nothing)
            txtRutaUtilerias.Text = ""
        End Try
    End Sub
    Private Sub btnQuitarNumeroCer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitarNumeroCer.Click
        txtNumeroDeCertificado.Text = ""
        btnBuscarNumeroDeCertificado.Enabled = True
    End Sub

    ''' <summary>
    ''' Switches the box's caption between "H" when checked and "T" when not. In the "H" state the
    ''' ticket-width controls are hidden and disabled, and in the "T" state they are shown again.
    ''' </summary>
    Private Sub chkCotizacionHT_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCotizacionHT.CheckStateChanged
        If chkCotizacionHT.Checked Then
            chkCotizacionHT.Text = "H"

            lblAnchoTicket.Visible = False
            chkAnchoTicket.Visible = False
            lblAnchoTicketMM.Visible = False
            chkAnchoTicket.Enabled = False
        Else
            chkCotizacionHT.Text = "T"
            lblAnchoTicket.Visible = True
            chkAnchoTicket.Visible = True
            lblAnchoTicketMM.Visible = True
            chkAnchoTicket.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' The caption shows the chosen width, "58" when checked and "80" otherwise.
    ''' </summary>
    Private Sub chkAnchoTicket_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAnchoTicket.CheckStateChanged
        If chkAnchoTicket.Checked Then
            chkAnchoTicket.Text = "58"
        Else
            chkAnchoTicket.Text = "80"
        End If
    End Sub

    ''' <summary>
    ''' Checks whether the warehouse can issue invoices. It first creates any missing utilities,
    ''' PDF, XML and log folders. Each folder has its own Try, so one failure shows its message and
    ''' the rest are still tried.
    ''' </summary>
    Private Sub btnValidaEmitirFacturas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidaEmitirFacturas.Click
        'CREACION DE LAS RUTAS DE CARPETAS
        'UTILERIAS
        Try
            If txtRutaUtilerias.Text.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(txtRutaUtilerias.Text.Trim, 1, Len(txtRutaUtilerias.Text.Trim) - 1)) Then
                    'la carpeta no exist, se crea
                    System.IO.Directory.CreateDirectory(Mid(txtRutaUtilerias.Text.Trim, 1, Len(txtRutaUtilerias.Text.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo utilerias")
        End Try
        'PDF
        Try
            If txtRutaPDF.Text.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(txtRutaPDF.Text.Trim, 1, Len(txtRutaPDF.Text.Trim) - 1)) Then
                    'la carpeta no exist, se crea
                    System.IO.Directory.CreateDirectory(Mid(txtRutaPDF.Text.Trim, 1, Len(txtRutaPDF.Text.Trim.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas PDF")
        End Try
        'XML
        Try
            If txtRutaXML.Text.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(txtRutaXML.Text.Trim, 1, Len(txtRutaXML.Text.Trim) - 1)) Then
                    'la carpeta no exist, se crea
                    System.IO.Directory.CreateDirectory(Mid(txtRutaXML.Text.Trim, 1, Len(txtRutaXML.Text.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo facturas XML")
        End Try
        'LOGS
        Try
            If txtRutaLOGS.Text.Trim > "" Then
                If Not System.IO.Directory.Exists(Mid(txtRutaLOGS.Text.Trim, 1, Len(txtRutaLOGS.Text.Trim) - 1)) Then
                    'la carpeta no exist, se crea
                    System.IO.Directory.CreateDirectory(Mid(txtRutaLOGS.Text.Trim, 1, Len(txtRutaLOGS.Text.Trim) - 1))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error al crear la carpeta de ruta de archivo logs")
        End Try
        '---------------------------------------------------------------------------------
        If Len(txtArchivoKey.Text.Trim) = 0 Then
            MsgBox("No se ha cargado el archivo KEY. Verifique la informacion en el catalogo de Almacen, seccion SAT.")
        End If
        If Len(txtNumeroDeCertificado.Text.Trim) = 0 Then
            MsgBox("No se ha cargado el nombre del Certificado. Verifique la informacion en el catalogo de Almacen, seccion SAT.")
        End If
        If Len(txtArchivoCer.Text.Trim) = 0 Then
            MsgBox("No se ha cargado el archivo CER. Verifique la informacion en el catalogo de Almacen, seccion SAT.")
        End If
        If Len(txtArchivoPFX.Text.Trim) = 0 Then
            MsgBox("No se ha cargado el archivo PFX. Verifique la informacion en el catalogo de Almacen, seccion SAT.")
        End If
        ' The required tool files are checked in order, and the first one missing cancels the
        ' rest. Path.Combine joins correctly whether or not the folder text ends in a backslash.
        If Not File.Exists(Path.Combine(txtRutaUtilerias.Text.Trim, "xsltproc.exe")) Then
            MsgBox("No existe el archivo exe para procesos xslt. PROCESO CANCELADO. Verifique la informacion en el catalogo de Almacen, seccion SAT.")
            Exit Sub
        End If
        If Not File.Exists(Path.Combine(txtRutaUtilerias.Text.Trim, "openssl.exe")) Then
            MsgBox("No existe el archivo exe para procesos ssl. PROCESO CANCELADO. Verifique la informacion en el catalogo de Almacen, seccion SAT.")
            Exit Sub
        End If

        If Not File.Exists(Path.Combine(txtRutaUtilerias.Text.Trim, "cadenaoriginal_3_2.xslt")) Then
            MsgBox("No existe el archivo cadena original xslt correspondiente. PROCESO CANCELADO. Verifique la informacion en el catalogo de Almacen, seccion SAT.")
            Exit Sub
        End If
        If Not File.Exists(Path.Combine(txtRutaUtilerias.Text.Trim, "utilerias.xslt")) Then
            MsgBox("No existe el archivo utilerias xslt correspondiente. PROCESO CANCELADO. Verifique la informacion en el catalogo de Almacen, seccion SAT.")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Picks the PDF storage folder the same way the utilities picker does, ending the path with
    ''' exactly one backslash. An exception is shown and empties the path.
    ''' </summary>
    Private Sub btnBuscarRutaPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarRutaPDF.Click
        Try
            With fbd
                .Reset()
                .Description = " " + "Seleccionar la carpeta de resguardo de PDF's"
                .SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
                .ShowNewFolderButton = False
                If .ShowDialog() = DialogResult.OK Then
                    txtRutaPDF.Text = .SelectedPath.TrimEnd("\"c) & "\"
                End If
                .Dispose()
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Nothing)
            txtRutaPDF.Text = ""
        End Try
    End Sub

#End Region
End Class
