Imports System.Data.SqlClient

''' <summary>
''' Lo que el control recibe de la ventana que lo aloja y la operación del catálogo de almacenes:
''' buscar, nuevo, modificar, borrar y cancelar, con los datos de todas las pestañas
''' (evdeRia.clsMantAlmacenes: ConsultaDatosAlmacen, GrabarAlmacen, RegrabarAlmacenParte1..9, BorrarDatosAlmacen).
''' </summary>
Partial Public Class ucAlmacen

    'Cerrando el control se cierra la pestaña.
    Public Event CerrarElControl()

    ''' <summary>
    ''' Sin control en la pantalla: se conserva el valor leído del almacén.
    ''' </summary>
    Private FacturasDigitales As Boolean = False

#Region "Propiedades que recibe el control"
    ''' <summary>
    ''' Servidor and BaseDeDatos only wrap pServidor and pBaseDeDatos, which every query in the
    ''' control reads. Both must be set before InicializarControl, because LlenarCombos already
    ''' queries with them.
    ''' </summary>
    Public Property Servidor As String
        Get
            Return pServidor
        End Get
        Set(value As String)
            pServidor = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the database name that each oMantAlmacenes, oConsConceptos and oConsTipoDocumento call
    ''' receives. The generic customer lookup reads it through this property, so both paths use the
    ''' same value.
    ''' </summary>
    Public Property BaseDeDatos As String
        Get
            Return pBaseDeDatos
        End Get
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only: the host gives the user name, and the control only reads it back through
    ''' pNombreDeUsuario. GrabarRegistro and part 1 record it as the user who saved, and the regime
    ''' search receives it too.
    ''' </summary>
    Public WriteOnly Property NombreDeUsuario As String
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property
#End Region

#Region "Eventos de los controles"
    ''' <summary>
    ''' Accept does a different job for each value of ProcesoDeOperacion. While waiting it loads the
    ''' number typed in. When adding it creates the record. When modifying it rewrites the nine
    ''' parts. The last two close the control only when saving worked.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If ProcesoDeOperacion = EnEspera Then
            ' Val reads the leading number: "12" gives 12, while "abc" or an empty box give 0 and
            ' show the warning instead of running a query.
            If Val(txtAlmacen.Text) > 0 Then
                Dim rs As SqlDataReader = oMantAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, CInt(Val(txtAlmacen.Text)))
                ' With no row the form stays in the waiting state with the number field focused,
                ' so another number can be tried at once.
                If rs.HasRows Then
                    MoverDatosRsAFormulario(rs)
                    ' ProcesoDeOperacion stays EnEspera after loading, so Cancel from here goes
                    ' back to the start instead of reloading.
                    ControlesEnOperacion()
                    btnModificar.Focus()
                Else
                    MsgBox("El registro no existe.", MsgBoxStyle.Exclamation, "REGISTRO NO ENCONTRADO")
                    txtAlmacen.Focus()
                End If
                ' The reader is closed on both branches, after MoverDatosRsAFormulario has read
                ' all it needs from it.
                rs.Close()
            Else
                MsgBox("Debe digitar un número de almacén", MsgBoxStyle.Exclamation, "NÚMERO DE ALMACÉN")
                txtAlmacen.Focus()
            End If
        ElseIf ProcesoDeOperacion = AgregandoRegistro Then
            If ValidarInformacionIntroducida() Then
                ' GrabarRegistro returns the stored number, or 0 on failure, so the control closes
                ' only when a positive number comes back.
                If GrabarRegistro() > 0 Then RaiseEvent CerrarElControl()
            End If
        ElseIf ProcesoDeOperacion = ModificandoRegistro Then
            If ValidarInformacionIntroducida() Then
                ' On failure GrabarPartes has already shown which part failed, so only the success
                ' message is shown here.
                If GrabarPartes() Then
                    MsgBox("El registro [" & txtAlmacen.Text.Trim & "] se actualizo correctamente.", MsgBoxStyle.Information, "REGISTRO GRABADO")
                    RaiseEvent CerrarElControl()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The form is cleared before the next number is asked for, so the proposed number is not
    ''' erased afterwards.
    ''' </summary>
    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        LimpiarCampos()
        Dim rs As SqlDataReader = oMantAlmacenes.ConsecutivoAlmacenes(pBaseDeDatos, pServidor)
        ' If the query returns no row, txtAlmacen keeps whatever it held, and GrabarRegistro later
        ' uses Val of that text.
        If rs.Read() Then txtAlmacen.Text = rs("Almacen")
        rs.Close()
        ' The mode must change before the controls are switched, because Accept and Cancel both
        ' branch on ProcesoDeOperacion.
        ProcesoDeOperacion = AgregandoRegistro
        ControlesAgregaModifica()
        txtNombre.Focus()
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        ' Editing starts from the values already loaded; nothing is read again. Cancel uses the
        ' stored copy to throw the edits away.
        ProcesoDeOperacion = ModificandoRegistro
        ControlesAgregaModifica()
        txtNombre.Focus()
    End Sub

    ''' <summary>
    ''' The record is deleted only when the dialog answers Yes; any other answer leaves everything
    ''' as it was.
    ''' </summary>
    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        ' DefaultButton2: Enter en la pregunta no borra.
        If MsgBox("El registro será eliminado de la base de datos" & vbCrLf & vbCrLf & "desea continuar con la operación...?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO") = MsgBoxResult.Yes Then
            ' The mode is set to deleting before the call. If the delete fails, it goes back to
            ' EnEspera, which matches the loaded-record state that Cancel expects.
            ProcesoDeOperacion = BorrandoRegistro
            ' The call returns a count, and only a positive count counts as deleted. Zero is shown
            ' as an error, and the record stays loaded.
            If oMantAlmacenes.BorrarDatosAlmacen(pBaseDeDatos, pServidor, CInt(Val(txtAlmacen.Text))) > 0 Then
                MsgBox("El registro ha sido borrado", MsgBoxStyle.Information, "REGISTRO BORRADO")
                RaiseEvent CerrarElControl()
            Else
                MsgBox("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", MsgBoxStyle.Critical, "BORRAR REGISTRO")
                ProcesoDeOperacion = EnEspera
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Al cancelar un cambio se vuelven a leer los datos grabados; en otro caso se regresa al inicio.
        If ProcesoDeOperacion = ModificandoRegistro Then
            ' Setting EnEspera and calling the Accept handler reloads the saved record with the
            ' number still in txtAlmacen. This drops the edits and ends in the view-only state.
            ProcesoDeOperacion = EnEspera
            btnAceptar_Click(sender, e)
        Else
            ' Used when adding, and when a loaded record is not being edited: everything is
            ' cleared and the number can be typed again.
            ControlesInicioOperacion()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both report-folder buttons. The sender decides which text box gets the
    ''' path.
    ''' </summary>
    Private Sub btnBuscarRutaDeReportes_Click(sender As Object, e As EventArgs) Handles btnBuscarRDeR.Click, btnBuscarRDeRA.Click
        ' Any sender other than btnBuscarRDeR, including the alternate button, writes to the
        ' alternate path box.
        Dim txtRuta As TextBox = If(sender Is btnBuscarRDeR, txtRutaDeReportes, txtRutaDeReportesAlterna)
        With fbd
            ' Reset clears what the other folder buttons left in the shared dialog. Because
            ' SelectedPath is not set afterwards, browsing starts at the dialog's default root.
            .Reset()
            .Description = " Seleccionar la carpeta de reportes"
            .ShowNewFolderButton = False
            ' The path is stored exactly as the dialog returns it, without the trailing backslash
            ' that the XML and log buttons add. Cancelling leaves the box unchanged.
            If .ShowDialog() = DialogResult.OK Then txtRuta.Text = .SelectedPath
        End With
    End Sub

    ''' <summary>
    ''' One handler clears either printer name: the report-printer button clears the report printer,
    ''' and the other handled control clears the miniprinter.
    ''' </summary>
    Private Sub btnBorrarImpresoras_Click(sender As Object, e As EventArgs) Handles btnBorrarImpresoraDeReportes.Click, txtBorrarMiniprinter.Click
        If sender Is btnBorrarImpresoraDeReportes Then txtImpresoraDeReportes.Text = "" Else txtMiniprinter.Text = ""
    End Sub

    ''' <summary>
    ''' Cada botón de borrar deja sin selección el combo que tiene al lado (btnBorraCdMSalidaVentas borra cboCdMSalidaVentas).
    ''' </summary>
    Private Sub btnBorrarCombo_Click(sender As Object, e As EventArgs) Handles btnBorrarCdMEntradaProductos.Click, btnBorrarCdMSalidaProductos.Click,
            btnBorraCdMSalidaVentas.Click, btnBorraTdDSalidaVentas.Click, btnBorraCdMEntradaVentas.Click, btnBorraTdDEntradaVentas.Click,
            btnBorraCdMEntradaInvFisico.Click, btnBorraCdMSalidaInvFisico.Click, btnBorraTdDInvFisico.Click, btnBorraCdMSalidaTraspaso.Click,
            btnBorraTdDSalidaTraspaso.Click, btnBorraCdMEntradaTraspaso.Click, btnBorraTdDEntradaTraspaso.Click
        ' The combo's name comes from the button's name. "btnBorrarCdMEntradaProductos" becomes
        ' "cboCdMEntradaProductos", and "btnBorraCdMSalidaVentas" does not match "btnBorrar", so
        ' the second Replace turns it into "cboCdMSalidaVentas". The longer prefix must be
        ' replaced first, or "btnBorrar…" would become "cbor…".
        Dim Nombre As String = CType(sender, Button).Name.Replace("btnBorrar", "cbo").Replace("btnBorra", "cbo")
        ' The search includes nested containers, and the first match is used. SelectedIndex -1
        ' makes Llave send Nothing for that concept when saving.
        CType(Controls.Find(Nombre, True)(0), ComboBox).SelectedIndex = -1
    End Sub

    Private Sub chkSiNo_CheckedChanged(sender As Object, e As EventArgs) Handles chkActivo.CheckedChanged, chkExpedidor.CheckedChanged,
            chkMostrarACO.CheckedChanged, chkFacturasEnFormaContinua.CheckedChanged, chkManejarSistemaDePuntos.CheckedChanged,
            chkRequiereAutorizacionParaModificacionDePrecio.CheckedChanged, chkModificarExCatDeProd.CheckedChanged,
            chkVerDctosEnCapDeFact.CheckedChanged, chkDctoPorCliente.CheckedChanged, chkAplSobreOtrasPromociones.CheckedChanged,
            chkAplTeniendoAdeudo.CheckedChanged, chkDctoModEnLaVenta.CheckedChanged, chkTraspasos.CheckedChanged
        ' Late-bound on sender, so every listed control must have Text and Checked. Ticking
        ' chkActivo shows "Si", and unticking it shows "No". Clearing or loading the form also
        ' fires this handler, so the captions follow the data.
        sender.Text = If(sender.Checked, "Si", "No")
    End Sub

    Private Sub dgvCuentasBancarias_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCuentasBancarias.CellClick
        ' Header clicks give RowIndex -1, and only the delete column counts. Clicks anywhere else
        ' in the grid do nothing.
        If e.RowIndex < 0 OrElse e.ColumnIndex <> gc_Borrar Then Exit Sub
        ' DefaultButton2 puts the default on Cancel, so pressing Enter does not delete the
        ' account.
        If MsgBox("La cuenta: [" & dgvCuentasBancarias.Item(gc_Cuenta, e.RowIndex).Value & "] De la Institucion: [" & dgvCuentasBancarias.Item(gc_NombreBanco, e.RowIndex).Value & "] será eliminada del registro de Almacen. Desea continuar?", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO DE CUENTA FINANCIERA") = MsgBoxResult.Ok Then
            ' The account is found by the hidden registro column of the clicked row, together with
            ' the current almacén number.
            Dim rs As SqlDataReader = oMantAlmacenes.BorrarCuentaFinanciera(pBaseDeDatos, pServidor, CInt(Val(txtAlmacen.Text)), dgvCuentasBancarias.Item(gc_Registro, e.RowIndex).Value)
            ' Only an explicit "NOK" shows the error. An empty result or any other value passes
            ' silently.
            If rs.Read() AndAlso rs("Resultado") = "NOK" Then
                MsgBox("Ha ocurrido un error al borrar la cuenta financiera del almacen. Notifique a su Administrador de sistemas.", vbExclamation, "ERROR AL BORRAR CUENTA FINANCIERA")
            End If
            rs.Close()
            ' The grid is reloaded from the database in every case, so it shows what is actually
            ' stored rather than the old rows.
            CargarCuentasFinancieras()
        End If
    End Sub
#End Region

#Region "Métodos y funciones del control"
    ''' <summary>
    ''' The host calls this once, after setting Servidor, BaseDeDatos and NombreDeUsuario, because
    ''' the combos are filled from the database first.
    ''' </summary>
    Public Sub InicializarControl()
        ' The combos must be filled before the first clear, since ControlesInicioOperacion only
        ' sets their selection to -1 and never fills them.
        LlenarCombos()
        ' El diseño trae "58" sin marcar; el texto sigue al estado desde aquí.
        chkAnchoTicket_CheckStateChanged(chkAnchoTicket, EventArgs.Empty)
        ' Ends in the waiting state with empty fields, which is the only state from which Search
        ' or New can start.
        ControlesInicioOperacion()
    End Sub

    ''' <summary>
    ''' Los combos de conceptos de entrada toman ArrCdMxE, los de salida ArrCdMxS y los de documentos ArrTdD.
    ''' </summary>
    Private Sub LlenarCombos()
        ' The four entry-concept combos run the same query, and each call refills ArrCdMxE. Llave
        ' and Sel later index ArrCdMxE by a combo's SelectedIndex, so all four depend on that one
        ' array lining up with their rows.
        For Each cbo As ComboBox In {cboCdMEntradaProductos, cboCdMEntradaVentas, cboCdMEntradaInvFisico, cboCdMEntradaTraspaso}
            oProcGenerales.LlenarCombo(cbo, ArrCdMxE, oConsConceptos.ConsultaConceptosPorTipoDeMovimiento(pBaseDeDatos, pServidor, tdm_Entrada), "Concepto de movimiento", "Descripcion")
        Next
        ' Same pattern for the exit concepts: one array, ArrCdMxS, shared by the four exit combos.
        For Each cbo As ComboBox In {cboCdMSalidaProductos, cboCdMSalidaVentas, cboCdMSalidaInvFisico, cboCdMSalidaTraspaso}
            oProcGenerales.LlenarCombo(cbo, ArrCdMxS, oConsConceptos.ConsultaConceptosPorTipoDeMovimiento(pBaseDeDatos, pServidor, tdm_Salida), "Concepto de movimiento", "Descripcion")
        Next
        ' The five document-type combos share ArrTdD in the same way.
        For Each cbo As ComboBox In {cboTdDSalidaVentas, cboTdDEntradaVentas, cboTdDInvFisico, cboTdDSalidaTraspaso, cboTdDEntradaTraspaso}
            oProcGenerales.LlenarCombo(cbo, ArrTdD, oConsTipoDocumento.ConsultaDocumentosPorNombre(pBaseDeDatos, pServidor), "Documento", "Descripcion")
        Next
    End Sub

    ''' <summary>
    ''' Only two rules are checked: a non-blank name, and the password matching its confirmation.
    ''' Other fields are saved as typed.
    ''' </summary>
    Private Function ValidarInformacionIntroducida() As Boolean
        ' Trim makes a name made only of spaces count as missing.
        If txtNombre.Text.Trim = "" Then
            MsgBox("Debe especificar el nombre del almacén", MsgBoxStyle.Exclamation, "NOMBRE DEL ALMACÉN")
            Return False
        End If
        ' The comparison is exact, without trimming, and two empty boxes match, so no password is
        ' allowed.
        If txtContraseña.Text <> txtVerificaContraseña.Text Then
            MsgBox("La contraseña y su verificación no coinciden", MsgBoxStyle.Exclamation, "CONTRASEÑA PARA BORRAR UN PRODUCTO")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Da de alta el número de txtAlmacen y graba sus datos; regresa ese número, o 0 si falla.
    ''' </summary>
    Private Function GrabarRegistro() As Integer
        ' First the row is created under the number in txtAlmacen, stamped with the user and
        ' today's date as yyyy-MM-dd. Only then are the nine parts written over it.
        Dim rs As SqlDataReader = oMantAlmacenes.GrabarAlmacen(pBaseDeDatos, pServidor, CInt(Val(txtAlmacen.Text)), pNombreDeUsuario, Format(Now, "yyyy-MM-dd"))
        ' Short-circuit: with no row, the "Resultado" column is never read.
        Dim Grabado As Boolean = rs.Read() AndAlso rs("Resultado") = "OK"
        rs.Close()
        ' The success message and the return value need both the new row and all nine parts.
        If Grabado AndAlso GrabarPartes() Then
            MsgBox("El registro se grabo con el numero " & txtAlmacen.Text.Trim, MsgBoxStyle.Information, "REGISTRO GRABADO")
            Return CInt(txtAlmacen.Text)
        End If
        ' When a part fails, GrabarPartes has already said which one, so this generic message
        ' appears only when the row itself was not created.
        If Not Grabado Then MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
        Return 0
    End Function

    ''' <summary>
    ''' Graba las nueve partes del almacén; True si todas responden OK.
    ''' </summary>
    Private Function GrabarPartes() As Boolean
        ' Val gives 0 for empty or non-numeric text, and every part is written under that same
        ' number.
        Dim Almacen As Integer = CInt(Val(txtAlmacen.Text))
        ' Each part is wrapped in a lambda so that it runs only when the loop reaches it. A part
        ' after a failure is never sent. The lambdas read the form's current values at call time.
        Dim Partes As New List(Of Func(Of SqlDataReader)) From {
            Function() oMantAlmacenes.RegrabarAlmacenParte1(pBaseDeDatos, pServidor, Almacen, oProcGenerales.Image2Bytes(pbLogotipo), ExtensionDeLaFoto,
                txtRFC.Text.Trim, txtNombre.Text.Trim, txtCalle.Text.Trim, txtNoExterior.Text.Trim, txtNoInterior.Text.Trim, txtColonia.Text.Trim,
                txtLocalidad.Text.Trim, txtReferencia.Text.Trim, txtMunicipio.Text.Trim, txtEstado.Text.Trim, txtPais.Text.Trim, txtCodigoPostal.Text.Trim,
                txtLada.Text.Trim, txtTelefono.Text.Trim, txtMovil.Text.Trim, txtFax.Text.Trim, txtPrefijo.Text.Trim, chkMostrarACO.Checked,
                txtObservaciones.Text.Trim, txtContacto.Text.Trim, txtPaginaWeb.Text.Trim, txtEMail1.Text.Trim, txtEMail2.Text.Trim, chkActivo.Checked,
                chkExpedidor.Checked, Format(dtpFechaDeInicio.Value, "yyyy-MM-dd"), pNombreDeUsuario, Today),
            Function() oMantAlmacenes.RegrabarAlmacenParte2(pBaseDeDatos, pServidor, Almacen, Val(txtConsecutivoCotizaciones.Text), Val(txtConsecutivoVentas.Text),
                Val(txtConsecutivoPedidos.Text), Val(txtDevolucionesProveedor.Text), Val(txtConsecutivoTraspasos.Text), Val(txtConsecutivoFacturas.Text),
                txtSerieFacturas.Text.Trim, Val(txtConsecutivoNDC.Text), txtSerieNDC.Text.Trim, Val(txtConsecutivoCDP.Text), txtSerieCDP.Text.Trim,
                Val(txtConsecutivoTraslados.Text), txtSerieTraslados.Text.Trim, Val(txtConsecutivoRetenciones.Text), txtSerieRetenciones.Text.Trim),
            Function() oMantAlmacenes.RegrabarAlmacenParte3(pBaseDeDatos, pServidor, Almacen, txtRutaDeReportes.Text.Trim, txtRutaDeReportesAlterna.Text.Trim,
                chkFacturasEnFormaContinua.Checked, FacturasDigitales, Val(txtUsuariosAdministracion.Text), Val(txtUsuariosCajas.Text),
                chkManejarSistemaDePuntos.Checked, Val(txtPesosNivelPrimario.Text), Val(txtPuntosNivelPrimario.Text), Val(txtPesosNivelSecundario.Text),
                Val(txtPuntosNivelSecundario.Text), chkRequiereAutorizacionParaModificacionDePrecio.Checked, Val(txtGrupoQueAutorizaModificacionDePrecio.Text),
                chkCotizacionHT.Text, chkAnchoTicket.Checked),
            Function() oMantAlmacenes.RegrabarAlmacenParte4(pBaseDeDatos, pServidor, Almacen, tdm_Entrada, Llave(ArrCdMxE, cboCdMEntradaProductos),
                tdm_Salida, Llave(ArrCdMxS, cboCdMSalidaProductos), chkModificarExCatDeProd.Checked, chkVerDctosEnCapDeFact.Checked,
                chkDctoPorCliente.Checked, chkAplSobreOtrasPromociones.Checked, chkAplTeniendoAdeudo.Checked, chkDctoModEnLaVenta.Checked),
            Function() oMantAlmacenes.RegrabarAlmacenParte5(pBaseDeDatos, pServidor, Almacen, tdm_Salida, Llave(ArrCdMxS, cboCdMSalidaVentas),
                Llave(ArrTdD, cboTdDSalidaVentas), tdm_Entrada, Llave(ArrCdMxE, cboCdMEntradaVentas), Llave(ArrTdD, cboTdDEntradaVentas),
                oProcGenerales.ValidaNulosCampoA(txtContraseña.Text, True)),
            Function() oMantAlmacenes.RegrabarAlmacenParte6(pBaseDeDatos, pServidor, Almacen, tdm_Entrada, Llave(ArrCdMxE, cboCdMEntradaInvFisico),
                tdm_Salida, Llave(ArrCdMxS, cboCdMSalidaInvFisico), Llave(ArrTdD, cboTdDInvFisico)),
            Function() oMantAlmacenes.RegrabarAlmacenParte7(pBaseDeDatos, pServidor, Almacen, tdm_Salida, Llave(ArrCdMxS, cboCdMSalidaTraspaso),
                Llave(ArrTdD, cboTdDSalidaTraspaso), tdm_Entrada, Llave(ArrCdMxE, cboCdMEntradaTraspaso), Llave(ArrTdD, cboTdDEntradaTraspaso),
                chkTraspasos.Checked),
            Function() oMantAlmacenes.RegrabarAlmacenParte8(pBaseDeDatos, pServidor, Almacen, Val(txtMembreteCotizaciones.Text), Val(txtLeyendaCotizaciones.Text),
                Val(txtVigenciaCotizaciones.Text), Val(txtMembreteNdC.Text), Val(txtLeyendaNdC.Text), MetodoDeInventario(), txtImpresoraDeReportes.Text.Trim,
                txtPuertoImpresoraDeReportes.Text.Trim, txtMiniprinter.Text.Trim, txtPuertoMiniPrinter.Text.Trim, Val(txtDecimalesEnPU.Text),
                Val(txtDecimalesEnCapturaDeFacturas.Text)),
            Function() oMantAlmacenes.RegrabarAlmacenParte9(pBaseDeDatos, pServidor, Almacen, txtRutaUtilerias.Text.Trim, txtRutaPDF.Text.Trim,
                txtRutaXML.Text.Trim, txtRutaLOGS.Text.Trim, txtNombreArchivoKey.Text.Trim, binarioKey, txtNumeroDeCertificado.Text.Trim,
                txtNombreArchivoCer.Text.Trim, binarioCer, txtNombreArchivoPFX.Text.Trim, binarioPFX, txtRegimenFiscal.Text.Trim, txtRegimen.Text.Trim,
                Val(txtClienteGenerico.Text))}

        ' Parts run in order, 1 to 9. The first one that does not answer OK stops the loop; the
        ' parts before it stay written.
        For i As Integer = 0 To Partes.Count - 1
            Dim rs As SqlDataReader = Partes(i)()
            ' A part counts as saved only if it returns a row whose Resultado is exactly "OK".
            Dim Grabada As Boolean = rs.Read() AndAlso rs("Resultado") = "OK"
            rs.Close()
            If Not Grabada Then
                ' The index is shown 1-based: a failure at index 4 reports part 5, matching
                ' RegrabarAlmacenParte5.
                MsgBox("Ha ocurrido un error al grabar la parte " & (i + 1) & " del almacén. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' La llave del renglón elegido en el combo, o Nothing si no hay selección.
    ''' </summary>
    Private Function Llave(Llaves() As Integer, cbo As ComboBox) As Object
        ' An empty combo gives Nothing rather than a key, so an unset concept or document is saved
        ' without a value.
        If cbo.SelectedIndex < 0 Then Return Nothing
        ' The combo's position selects the key: if the second row is picked and Llaves is {3, 7,
        ' 9}, the key is 7.
        Return Llaves(cbo.SelectedIndex)
    End Function

    ''' <summary>
    ''' 1 promedio ponderado, 2 PEPS, 3 UEPS, 4 último precio de compra; Nothing sin selección.
    ''' </summary>
    Private Function MetodoDeInventario() As Object
        ' FindIndex returns the position of the first checked button, in the order of
        ' MetodosDeInventario. If rbtnUEPS is checked, i is 2, and 3 is returned.
        Dim i As Integer = Array.FindIndex(MetodosDeInventario, Function(r) r.Checked)
        ' Returned as Object so that "no method chosen" can go through as Nothing instead of a
        ' number.
        Return If(i < 0, Nothing, CObj(i + 1))
    End Function

    ''' <summary>
    ''' The array order fixes the stored codes 1 to 4. Both saving and loading depend on it, so
    ''' reordering would remap existing records.
    ''' </summary>
    Private Function MetodosDeInventario() As RadioButton()
        Return {rbtnPromedioPonderado, rbtnPEPS, rbtnUEPS, rbtnUltimoPrecioDeCompra}
    End Function

    ''' <summary>
    ''' The caller has already checked HasRows, so one Read places the reader on the single row.
    ''' Every field is then copied from that row.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(rs As SqlDataReader)
        rs.Read()
        ' T gives trimmed text; a database null becomes an empty string through DBNull's ToString.
        Dim T = Function(Campo As String) rs(Campo).ToString.Trim
        ' N treats a null flag as False, so a missing value unticks the box.
        Dim N = Function(Campo As String) If(IsDBNull(rs(Campo)), False, CBool(rs(Campo)))
        ' Sel picks the combo row whose key matches the stored value. With keys {3, 7, 9}, a
        ' stored 7 selects index 1. A null value, a missing key array, or a key not in the list
        ' gives -1, which clears the selection.
        Dim Sel = Sub(cbo As ComboBox, Llaves() As Integer, Campo As String) cbo.SelectedIndex = If(IsDBNull(rs(Campo)) OrElse Llaves Is Nothing, -1, Array.IndexOf(Llaves, CInt(rs(Campo))))

        txtNombre.Text = T("Nombre")
        pbLogotipo.Image = oProcGenerales.Bytes2Image(rs("Logotipo"))
        ExtensionDeLaFoto = T("Extension")
        txtRFC.Text = T("RFC") : txtCalle.Text = T("Calle") : txtNoExterior.Text = T("NoExterior") : txtNoInterior.Text = T("NoInterior")
        txtColonia.Text = T("Colonia") : txtLocalidad.Text = T("Localidad") : txtReferencia.Text = T("Referencia")
        txtMunicipio.Text = T("Municipio") : txtEstado.Text = T("Estado") : txtPais.Text = T("Pais") : txtCodigoPostal.Text = T("Codigo Postal")
        txtLada.Text = T("Clave lada") : txtTelefono.Text = T("Telefono uno") : txtMovil.Text = T("Telefono dos") : txtFax.Text = T("Fax")
        txtPrefijo.Text = T("Prefijo") : chkMostrarACO.Checked = N("Mostrar ACO") : txtObservaciones.Text = T("Observaciones")
        txtContacto.Text = T("Responsable") : txtPaginaWeb.Text = T("Pagina web") : txtEMail1.Text = T("e-mail1") : txtEMail2.Text = T("e-mail2")
        chkActivo.Checked = N("Activo") : chkExpedidor.Checked = N("Expedidor")
        ' A null start date leaves the picker at whatever value it had before.
        If Not IsDBNull(rs("Fecha de inicio")) Then dtpFechaDeInicio.Value = rs("Fecha de inicio")
        txtUsuario.Text = T("Usuario")
        ' Shown as dd/MM/yyyy, while saves send dates as yyyy-MM-dd. A null date gives an empty
        ' box.
        txtFechaDeActualizacion.Text = If(IsDBNull(rs("Fecha de actualizacion")), "", Format(rs("Fecha de actualizacion"), "dd/MM/yyyy"))

        txtConsecutivoCotizaciones.Text = T("Consecutivo de cotizaciones") : txtConsecutivoVentas.Text = T("Consecutivo de ventas")
        txtConsecutivoPedidos.Text = T("Consecutivo de pedidos") : txtDevolucionesProveedor.Text = T("Consecutivo de devoluciones a proveedor")
        txtConsecutivoTraspasos.Text = T("Consecutivo de traspasos")
        txtConsecutivoFacturas.Text = T("Consecutivo de facturas") : txtSerieFacturas.Text = T("Letra de facturas")
        txtConsecutivoNDC.Text = T("Consecutivo de notas de credito") : txtSerieNDC.Text = T("Letra de notas de credito")
        txtConsecutivoCDP.Text = T("Consecutivo de complementos de pago") : txtSerieCDP.Text = T("Letra de complementos de pago")
        txtConsecutivoTraslados.Text = T("Consecutivo de traslados") : txtSerieTraslados.Text = T("Letra de traslados")
        txtConsecutivoRetenciones.Text = T("Consecutivo de retenciones") : txtSerieRetenciones.Text = T("Letra de retenciones")

        txtRutaDeReportes.Text = T("Ruta de reportes") : txtRutaDeReportesAlterna.Text = T("Ruta de reportes alterna")
        ' FacturasDigitales has no control on the form, so the loaded value is kept here and part
        ' 3 writes it back unchanged.
        chkFacturasEnFormaContinua.Checked = N("Facturas en forma continua") : FacturasDigitales = N("Facturas digitales")
        txtUsuariosAdministracion.Text = T("Grupo de usuarios de administracion") : txtUsuariosCajas.Text = T("Grupo de usuarios de cajas")
        chkManejarSistemaDePuntos.Checked = N("Manejar sistema de puntos")
        txtPesosNivelPrimario.Text = T("Unidad de sistema de puntos") : txtPuntosNivelPrimario.Text = T("Equivalencia de sistema de puntos")
        txtPesosNivelSecundario.Text = T("Unidad de sistema de puntos 1") : txtPuntosNivelSecundario.Text = T("Equivalencia de sistema de puntos 1")
        chkRequiereAutorizacionParaModificacionDePrecio.Checked = N("Requiere autorizacion para modificacion de precio")
        txtGrupoQueAutorizaModificacionDePrecio.Text = T("Grupo que autoriza modificacion de precio")
        ' Only the text "H" ticks the quote box; any other value, including empty, leaves it
        ' unticked.
        chkCotizacionHT.Checked = (T("Cotizacion en hoja o ticket") = "H") : chkAnchoTicket.Checked = N("Ticket 58 80")

        Sel(cboCdMEntradaProductos, ArrCdMxE, "Concepto de movimiento para entrada de productos")
        Sel(cboCdMSalidaProductos, ArrCdMxS, "Concepto de movimiento para salida de productos")
        chkModificarExCatDeProd.Checked = N("Permitir modificar existencias en productos") : chkVerDctosEnCapDeFact.Checked = N("Ver descuentos al capturar facturas")
        chkDctoPorCliente.Checked = N("Manejar descuento por cliente") : chkAplSobreOtrasPromociones.Checked = N("Descuento aplica sobre otras promociones")
        chkAplTeniendoAdeudo.Checked = N("Descuento aplica teniendo adeudo") : chkDctoModEnLaVenta.Checked = N("Descuento modificable en la venta")
        Sel(cboCdMSalidaVentas, ArrCdMxS, "Concepto de movimiento para salida por venta") : Sel(cboTdDSalidaVentas, ArrTdD, "Tipo de documento para salida por venta")
        Sel(cboCdMEntradaVentas, ArrCdMxE, "Concepto de movimiento para cancelacion de venta") : Sel(cboTdDEntradaVentas, ArrTdD, "Tipo de documento para cancelacion de venta")
        ' The confirmation gets the same value, so ValidarInformacionIntroducida passes without
        ' the password being typed again.
        txtContraseña.Text = T("Contraseña para borrado en caja") : txtVerificaContraseña.Text = txtContraseña.Text
        Sel(cboCdMEntradaInvFisico, ArrCdMxE, "Concepto de movimiento para entrada por inventario fisico")
        Sel(cboCdMSalidaInvFisico, ArrCdMxS, "Concepto de movimiento para salida por inventario fisico")
        Sel(cboTdDInvFisico, ArrTdD, "Tipo de documento para inventario fisico")
        Sel(cboCdMSalidaTraspaso, ArrCdMxS, "Concepto de movimiento para salida por traspaso") : Sel(cboTdDSalidaTraspaso, ArrTdD, "Tipo de documento para salida por traspaso")
        Sel(cboCdMEntradaTraspaso, ArrCdMxE, "Concepto de movimiento para entrada por traspaso") : Sel(cboTdDEntradaTraspaso, ArrTdD, "Tipo de documento para entrada por traspaso")
        chkTraspasos.Checked = N("Permitir actualizar catalogos por traspaso")

        txtMembreteCotizaciones.Text = T("Membrete de cotizaciones") : txtLeyendaCotizaciones.Text = T("Leyenda de cotizaciones")
        txtVigenciaCotizaciones.Text = T("Vigencia de cotizaciones en dias")
        txtMembreteNdC.Text = T("Membrete de nota de credito") : txtLeyendaNdC.Text = T("Leyenda de nota de credito")
        For i As Integer = 0 To MetodosDeInventario.Length - 1
            ' Each button is ticked only when its 1-based position equals the stored code. A
            ' stored "2" ticks rbtnPEPS. Empty or out-of-range values leave all four unticked.
            MetodosDeInventario(i).Checked = (Val(T("Metodo de inventario")) = i + 1)
        Next
        txtImpresoraDeReportes.Text = T("Impresora de reportes") : txtPuertoImpresoraDeReportes.Text = T("Puerto impresora de reportes")
        txtMiniprinter.Text = T("Impresora de texto plano") : txtPuertoMiniPrinter.Text = T("Puerto impresora de texto plano")
        txtDecimalesEnPU.Text = T("Decimales en PU") : txtDecimalesEnCapturaDeFacturas.Text = T("Decimales en captura de facturas")

        txtRutaUtilerias.Text = T("Ruta de utilerias") : txtRutaPDF.Text = T("Ruta archivo de facturas PDF")
        txtRutaXML.Text = T("Ruta archivo de facturas XML") : txtRutaLOGS.Text = T("Ruta archivos log")
        txtNombreArchivoKey.Text = T("NombreKey") : binarioKey = If(IsDBNull(rs("ArchivoKey")), Nothing, rs("ArchivoKey"))
        txtNumeroDeCertificado.Text = T("NoCertificado")
        txtNombreArchivoCer.Text = T("NombreCer") : binarioCer = If(IsDBNull(rs("ArchivoCer")), Nothing, rs("ArchivoCer"))
        txtNombreArchivoPFX.Text = T("NombrePFX") : binarioPFX = If(IsDBNull(rs("ArchivoPFX")), Nothing, rs("ArchivoPFX"))
        ' Como al cargarlos: el texto sólo indica que hay un archivo, y Cargar espera a que se quite.
        txtArchivoKey.Text = If(binarioKey Is Nothing, "", Convert.ToString(binarioKey)) : btnCargarArchivoKey.Enabled = binarioKey Is Nothing
        txtArchivoCer.Text = If(binarioCer Is Nothing, "", Convert.ToString(binarioCer)) : btnCargarArchivoCer.Enabled = binarioCer Is Nothing
        txtArchivoPFX.Text = If(binarioPFX Is Nothing, "", Convert.ToString(binarioPFX)) : btnCargarArchivoPFX.Enabled = binarioPFX Is Nothing
        ' The certificate-number search is allowed only while no number is stored.
        btnBuscarNumeroDeCertificado.Enabled = txtNumeroDeCertificado.Text = ""
        txtRegimenFiscal.Text = T("ClaveRegimenFiscal") : txtRegimen.Text = T("RegimenFiscal")
        ' Assigning the text fires the TextChanged handler. Non-positive values clear the
        ' customer's name and RFC there, and positive ones are looked up just below.
        txtClienteGenerico.Text = T("ClienteGenerico")
        If Val(txtClienteGenerico.Text) > 0 Then
            ' The text box properties are passed ByRef. Visual Basic copies the results back into
            ' them, so the name and RFC appear only when the customer row exists.
            BuscarInformacionClienteGenerico(BaseDeDatos, Servidor, CInt(txtClienteGenerico.Text), txtNombreCteGenerico.Text, txtRFCCteGenerico.Text)
        End If

        ' Loaded last, once txtAlmacen holds the number used to query the accounts.
        CargarCuentasFinancieras()
    End Sub

    Private Sub CargarCuentasFinancieras()
        ' Cleared first so that repeated calls, such as after a delete, never duplicate rows.
        dgvCuentasBancarias.Rows.Clear()
        ' With no valid number the grid is left empty and no query runs.
        If Val(txtAlmacen.Text) <= 0 Then Exit Sub
        Dim rs As SqlDataReader = oMantAlmacenes.ConsultaCuentasFinancieras(pBaseDeDatos, pServidor, CInt(Val(txtAlmacen.Text)))
        While rs.Read()
            ' The column order must match the gc_ indexes used in the click handler. The last cell
            ' is the empty delete column.
            dgvCuentasBancarias.Rows.Add(rs("Registro"), rs("Banco"), rs("Nombre"), rs("RFC"), rs("Cuenta"), "")
        End While
        rs.Close()
    End Sub

    ''' <summary>
    ''' Deja vacíos los datos de todas las pestañas, para un almacén nuevo o al volver al inicio.
    ''' </summary>
    Private Sub LimpiarCampos(Optional Raiz As Control = Nothing)
        ' Only the top-level call clears the fields outside the tabs and the stored file bytes,
        ' logo, extension and flags. Recursive calls skip this block.
        If Raiz Is Nothing Then
            Raiz = TabAlmacen
            txtNombre.Text = "" : chkActivo.Checked = False : chkExpedidor.Checked = False : txtUsuario.Text = "" : txtFechaDeActualizacion.Text = ""
            binarioKey = Nothing : binarioCer = Nothing : binarioPFX = Nothing : ExtensionDeLaFoto = "" : FacturasDigitales = False
            pbLogotipo.Image = Nothing : dgvCuentasBancarias.Rows.Clear()
            btnCargarArchivoKey.Enabled = True : btnCargarArchivoCer.Enabled = True : btnCargarArchivoPFX.Enabled = True : btnBuscarNumeroDeCertificado.Enabled = True
        End If
        ' Inputs are cleared by type. Any other control is treated as a container and walked into,
        ' so fields inside nested panels and tab pages are reached too.
        For Each c As Control In Raiz.Controls
            If TypeOf c Is TextBox Then
                c.Text = ""
            ElseIf TypeOf c Is CheckBox Then
                ' Unticking fires the CheckedChanged handlers, so the Si/No captions turn to "No"
                ' as part of the clear.
                CType(c, CheckBox).Checked = False
            ElseIf TypeOf c Is RadioButton Then
                CType(c, RadioButton).Checked = False
            ElseIf TypeOf c Is ComboBox Then
                CType(c, ComboBox).SelectedIndex = -1
            Else
                LimpiarCampos(c)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Inicio: sólo el número, buscar, nuevo y aceptar; las pestañas vacías y sin edición.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        ' The mode is reset before clearing, so handlers fired by the clear already see the
        ' waiting state.
        ProcesoDeOperacion = EnEspera
        LimpiarCampos()
        ' txtAlmacen is cleared separately because it is not reached by the walk through
        ' TabAlmacen.
        txtAlmacen.Text = ""
        txtAlmacen.Enabled = True
        ' Search, New and Accept are shown and enabled. Modify and Delete are hidden, and Cancel
        ' is disabled.
        MostrarBotones(True)
        HabilitarDatos(False)
        txtAlmacen.Focus()
    End Sub

    ''' <summary>
    ''' Registro cargado y sin edición: sólo modificar, borrar y cancelar.
    ''' </summary>
    Private Sub ControlesEnOperacion()
        ' The number is locked so that the loaded record and txtAlmacen stay in step for Modify,
        ' Delete and Cancel.
        txtAlmacen.Enabled = False
        ' Everything is hidden first, then only Modify and Delete are turned back on. Cancel is
        ' left enabled by MostrarBotones(False).
        MostrarBotones(False)
        btnModificar.Enabled = True : btnModificar.Visible = True
        btnBorrar.Enabled = True : btnBorrar.Visible = True
        HabilitarDatos(False)
    End Sub

    ''' <summary>
    ''' Alta o cambio: los datos se editan; aceptar graba y cancelar abandona.
    ''' </summary>
    Private Sub ControlesAgregaModifica()
        ' The number stays locked while adding too, because New has already proposed it.
        txtAlmacen.Enabled = False
        MostrarBotones(False)
        ' Accept is the only action button shown. Cancel stays enabled, and what it does depends
        ' on ProcesoDeOperacion.
        btnAceptar.Enabled = True : btnAceptar.Visible = True
        HabilitarDatos(True)
    End Sub

    ''' <summary>
    ''' Cancel only changes its Enabled state and never its visibility; the other five buttons
    ''' change both.
    ''' </summary>
    Private Sub MostrarBotones(Inicio As Boolean)
        For Each b As Button In {btnBuscar, btnNuevo, btnAceptar}
            b.Enabled = Inicio : b.Visible = Inicio
        Next
        For Each b As Button In {btnModificar, btnBorrar}
            b.Enabled = False : b.Visible = False
        Next
        btnCancelar.Enabled = Not Inicio
    End Sub

    ''' <summary>
    ''' Disabling a tab page disables every control on it. The name, Activo and Expedidor controls
    ''' and btnValidaEmitirFacturas are set on their own because the loop over the tab pages does
    ''' not reach them.
    ''' </summary>
    Private Sub HabilitarDatos(Habilitar As Boolean)
        txtNombre.Enabled = Habilitar : chkActivo.Enabled = Habilitar : chkExpedidor.Enabled = Habilitar
        For Each Pestaña As TabPage In TabAlmacen.TabPages
            Pestaña.Enabled = Habilitar
        Next
        btnValidaEmitirFacturas.Enabled = Habilitar
    End Sub
#End Region
End Class
