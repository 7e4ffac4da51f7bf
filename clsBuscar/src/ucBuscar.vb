''' <summary>
''' A reusable search control that finds records in a configurable table or view and reports the
''' chosen key and description to its host through the SeleccionTerminada event. Searches come from
''' the typed text, the letter buttons or, when BuscarPorTelefono is on, the phone box; each one
''' rebuilds the ListBox and the arrRegistro array in step. Picking an item copies its key and text
''' into txtRegistro and txtDescripcion, which can also load a photo. Accepting copies those boxes
''' into pRegistro and pDescripcionDeRegistro for NumeroDeRegistro and DescripcionDeRegistro to
''' return. Servidor, BaseDeDatos, TablaOVista and the Campo properties must be set before any
''' search, since every query is built from them.
''' </summary>
Public Class ucBuscar
    Dim pServidor As String = "", pBaseDeDatos As String = ""
    ''' <summary>
    ''' These hold table and column names that are pasted straight into the SQL text, so they must
    ''' be valid identifiers of the target table or view.
    ''' </summary>
    Dim pTablaOVista = Nothing, pCampoLlavePrimaria = Nothing, pLlavePrimaria = Nothing, pCampoLlave = Nothing, pCampoDescripcion = Nothing, pCampoFotografia = Nothing
    Dim pNombreDeUsuario As String = "", pBuscarPorTelefono As Boolean = False
    Dim pRegistro As Integer = 0, pDescripcionDeRegistro As String = ""
    Dim pPersonaFisicaOMoral As String = ""

    ''' <summary>
    ''' Parallel to ListBox1.Items: entry i holds the CampoLlave value of list item i, so
    ''' SelectedIndexChanged can map a selection back to its key.
    ''' </summary>
    Dim arrRegistro() As Integer

    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
    Dim oMantClientes As New evdeRia.clsMantClientes
    Dim oConsGenerica As New evdeRia.clsAccesarBdD

    ''' <summary>
    ''' Set by Aceptar and cleared only on Load, so once a selection is accepted, later Leave events
    ''' keep the returned record.
    ''' </summary>
    Dim ClicEnAceptar As Boolean = False

    ''' <summary>
    ''' Raised after pRegistro and pDescripcionDeRegistro are filled, so handlers can read
    ''' NumeroDeRegistro and DescripcionDeRegistro right away.
    ''' </summary>
    Public Event SeleccionTerminada()

    ''' <summary>
    ''' Leaving without accepting clears the result, so the host reads record 0 and an empty
    ''' description.
    ''' </summary>
    Private Sub ucBuscar_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        If ClicEnAceptar = False Then
            pRegistro = 0
            pDescripcionDeRegistro = ""
        End If
    End Sub

    ''' <summary>
    ''' Resets the search UI; the phone autocomplete loads here too, covering the case where
    ''' BuscarPorTelefono was set before Servidor and BaseDeDatos were known.
    ''' </summary>
    Private Sub ucBuscar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ClicEnAceptar = False
        txtCadena.Text = ""
        ListBox1.Items.Clear()
        txtRegistro.Text = 0
        txtDescripcion.Text = ""

        txtCadena.Focus()

        If BuscarPorTelefono = True Then
            Call EspecificaAutoComplete()
            Call LlenarFiltros()
        End If
    End Sub

    Private Sub EspecificaAutoComplete()
        Me.tbTelefono.AutoCompleteMode = AutoCompleteMode.Suggest
        Me.tbTelefono.AutoCompleteSource = AutoCompleteSource.CustomSource
    End Sub

    ''' <summary>
    ''' Loads every client phone through oMantClientes into the phone box's autocomplete list.
    ''' </summary>
    Public Sub LlenarFiltros()
        Dim oDrData As SqlClient.SqlDataReader

        Me.Cursor = Cursors.WaitCursor

        oDrData = Me.oMantClientes.TelefonosDeClientes(Me.BaseDeDatos, Me.Servidor)
        Call Me.ProcesarDataReader(oDrData, Me.tbTelefono)

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Buffers start at 20001 slots; LlenarFiltro resizes them to the number of non-null phones it
    ''' reads, and the reader is closed either way.
    ''' </summary>
    Private Sub ProcesarDataReader(ByVal rsData As SqlClient.SqlDataReader, ByVal Campo As Object)
        Dim ArrClientes(20000) As Integer
        Dim ArrTelefonos(20000) As String

        If rsData.HasRows Then
            Call LlenarFiltro(rsData, ArrClientes, ArrTelefonos)
            Call AsignarAutoComplete(Campo, ArrClientes, ArrTelefonos)
        End If
        rsData.Close()
    End Sub

    ''' <summary>
    ''' Copies Cliente and Telefono pairs, skipping rows whose Telefono is null, so the two arrays
    ''' stay index-aligned.
    ''' </summary>
    Private Sub LlenarFiltro(ByVal rsData As SqlClient.SqlDataReader, ByRef ArrClientes() As Integer, ByRef ArrTelefonos() As String)
        Dim Hay As Integer = 0

        Do While rsData.Read
            If IsDBNull(rsData("Telefono")) = False Then
                ReDim Preserve ArrClientes(Hay)
                ReDim Preserve ArrTelefonos(Hay)

                ArrClientes(Hay) = rsData("Cliente")
                ArrTelefonos(Hay) = rsData("Telefono")

                Hay += 1
                ' Stops after 20000 phones; for example, 25000 matching rows still yield only
                ' 20000 suggestions.
                If Hay >= 20000 Then Exit Do
            End If
        Loop
    End Sub

    'Asigna Autocomplete a los search box que contiene datos registrados
    Private Sub AsignarAutoComplete(ByRef Objeto As Object, ByVal ArrClientes() As Integer, ByVal ArrTelefonos() As String)
        ' Objeto is late-bound, so it must expose AutoCompleteCustomSource; only the phone strings
        ' are used and ArrClientes is ignored.
        Objeto.AutoCompleteCustomSource.Clear()
        Objeto.AutoCompleteCustomSource.AddRange(ArrTelefonos)
    End Sub

    Private Sub chkVerFotografia_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVerFotografia.CheckedChanged
        If chkVerFotografia.CheckState = CheckState.Checked Then
            chkVerFotografia.Text = "Si"
            Call VerFotografia()
        Else
            chkVerFotografia.Text = "No"
        End If
    End Sub

    ''' <summary>
    ''' Commits the current selection and notifies the host.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Me.Cursor = Cursors.WaitCursor

        ClicEnAceptar = True

        ' Implicit conversion from the text box; txtRegistro starts at 0 on Load, so accepting
        ' with nothing picked returns 0.
        pRegistro = txtRegistro.Text
        pDescripcionDeRegistro = txtDescripcion.Text.Trim

        RaiseEvent SeleccionTerminada()


        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Call BuscarRegistros(txtCadena.Text)
        If ListBox1.Items.Count > 0 Then ListBox1.Focus()
    End Sub

    Private Sub btnA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnA.Click, btnB.Click, btnC.Click, btnD.Click, btnE.Click, btnF.Click, btnG.Click, btnH.Click, btnI.Click, btnJ.Click, btnK.Click, btnL.Click, btnM.Click,
            btnN.Click, btnÑ.Click, btnO.Click, btnP.Click, btnQ.Click, btnR.Click, btnS.Click, btnT.Click, btnU.Click, btnV.Click, btnW.Click, btnX.Click, btnY.Click, btnZ.Click
        ' The sender's text is the letter itself, so clicking A runs a search with LIKE '%A%',
        ' matching descriptions that contain A anywhere, not only those starting with it.
        Call BuscarRegistros(sender.text)
        If ListBox1.Items.Count > 0 Then ListBox1.Focus()
    End Sub

    ''' <summary>
    ''' Double click and Enter both go through Aceptar, but only when an item is selected.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedIndex > -1 Then
            Call btnAceptar_Click(sender, e)
        End If
    End Sub

    Private Sub txtCadena_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCadena.GotFocus
        Call oProcGenerales.PintaFondoDelObjeto(txtCadena, Color.Yellow)
    End Sub

    Private Sub txtCadena_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadena.KeyPress
        ' Keys.Enter is 13, the carriage-return character, so Enter in the text box runs the same
        ' search as the Buscar button.
        Select Case Asc(e.KeyChar)
            Case 0
                e.Handled = True
            Case Keys.Enter
                btnBuscar_Click(sender, e)
        End Select
    End Sub

    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 0
                e.Handled = True
            Case Keys.Enter
                Call ListBox1_DoubleClick(sender, e)
        End Select
    End Sub

    Private Sub txtCadena_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCadena.LostFocus
        Call oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
    End Sub

    ''' <summary>
    ''' Builds a LIKE query on CampoDescripcion, fills ListBox1 with descriptions and arrRegistro
    ''' with CampoLlave values in row order, and shows a message when nothing matches or the query
    ''' fails.
    ''' </summary>
    Private Sub BuscarRegistros(ByVal Texto As String)
        Dim Consulta As String = ""
        Dim rsData As SqlClient.SqlDataReader = Nothing
        Dim Element As Integer = 0
        Dim Valor = Nothing
        Dim ConCriterio As Boolean = False

        ' Spaces become wildcards and quotes are doubled, so "juan per" becomes LIKE '%juan%per%'
        ' and matches "Juan Pérez".
        Texto = Replace(Texto, " ", "%")
        Texto = Replace(Texto, "'", "''")
        If IsNothing(Texto) Then Texto = "%%"
        ' A non-blank LlavePrimaria adds an equality filter on CampoLlavePrimaria; its value is
        ' inserted without quotes, so it must be numeric or pre-quoted.
        If IsNothing(pLlavePrimaria) = False Then
            If Len(pLlavePrimaria.ToString.Trim) > 0 Then
                Valor = pLlavePrimaria
                ConCriterio = True
            End If
        End If

        ListBox1.Items.Clear()

        Try
            If ConCriterio = True Then
                Consulta = "Select * from " & Me.TablaOVista & " where " & CampoLlavePrimaria & " = " & Valor & " and " & CampoDescripcion & " like '%" & Texto.Trim & "%' Order by " & CampoDescripcion
            Else
                'Buscar solo los clasificados como personas Físicas
                If pPersonaFisicaOMoral > "" Then
                    ' F and M require the PersonaFisica or PersonaMoral column to be 1; any other
                    ' non-empty value matches neither branch and leaves Consulta empty.
                    If pPersonaFisicaOMoral = "F" Then
                        Consulta = "Select * from " & Me.TablaOVista & " where " & Me.CampoDescripcion & " like '%" & Texto.Trim & "%' And PersonaFisica = 1 Order by " & Me.CampoDescripcion
                    ElseIf pPersonaFisicaOMoral = "M" Then
                        Consulta = "Select * from " & Me.TablaOVista & " where " & Me.CampoDescripcion & " like '%" & Texto.Trim & "%' And PersonaMoral = 1 Order by " & Me.CampoDescripcion
                    End If
                Else
                    Consulta = "Select * from " & Me.TablaOVista & " where " & Me.CampoDescripcion & " like '%" & Texto.Trim & "%' Order by " & Me.CampoDescripcion
                End If
            End If
            rsData = Me.oConsGenerica.ConsultaGenericaDeInformacion(Me.BaseDeDatos, Me.Servidor, Consulta)

            If rsData.HasRows Then
                Do While rsData.Read = True
                    ' The array grows one slot per row, keeping its index equal to the list item
                    ' just added.
                    ReDim Preserve arrRegistro(Element)
                    arrRegistro(Element) = rsData.Item(CampoLlave)
                    ListBox1.Items.Add(rsData.Item(CampoDescripcion))
                    Element += 1
                Loop
            Else
                MsgBox("No existen registros que cumplan el criterio de busqueda asignado.", MsgBoxStyle.Exclamation, "NO SE ENCONTRO INFORMACION")
            End If
        Catch
            MsgBox("No se pudieron obtener los registros.", MsgBoxStyle.Exclamation, "ERROR DE LECTURA")
        Finally
            ' The reader is closed whether the read succeeded or not.
            If rsData IsNot Nothing Then rsData.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the CampoFotografia image of the record whose key is in txtRegistro; a null column
    ''' clears the picture, and read or conversion errors are swallowed.
    ''' </summary>
    Private Sub VerFotografia()
        Dim oDRegistros As SqlClient.SqlDataReader
        Dim Consulta As String = ""

        ' txtRegistro is inserted unquoted, so CampoLlave is expected to be numeric.
        Consulta = "Select * from " & Me.TablaOVista & " where " & Me.CampoLlave & " = " & Me.txtRegistro.Text
        oDRegistros = Me.oConsGenerica.ConsultaGenericaDeInformacion(Me.BaseDeDatos, Me.Servidor, Consulta)

        Try
            If oDRegistros.HasRows Then
                Do While oDRegistros.Read
                    pbFotografia.Image = Nothing
                    If IsDBNull(oDRegistros.Item(Me.CampoFotografia)) = False Then
                        ' Bytes2Image turns the stored byte data into the image shown in
                        ' pbFotografia.
                        pbFotografia.Image = IIf(IsDBNull(oDRegistros.Item(Me.CampoFotografia)), Nothing, Me.oProcGenerales.Bytes2Image(oDRegistros.Item(Me.CampoFotografia)))
                    Else
                        pbFotografia.Image = Nothing
                    End If
                Loop
            End If
        Catch
        Finally
            If oDRegistros IsNot Nothing Then oDRegistros.Close()
        End Try
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex >= 0 Then
            ' Fills txtRegistro from the parallel array, which in turn triggers
            ' txtRegistro_TextChanged and, with the photo box checked, a photo lookup.
            txtRegistro.Text = arrRegistro(ListBox1.SelectedIndex)
            txtDescripcion.Text = ListBox1.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Keeps the photo in step with the selected record while the photo box is checked.
    ''' </summary>
    Private Sub txtRegistro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRegistro.TextChanged
        If chkVerFotografia.CheckState = CheckState.Checked Then
            Call VerFotografia()
        End If
    End Sub

    '############################### P R O P I E D A D E S ##########################################################
    Public Property Servidor() As String
        Get
            Return pServidor
        End Get
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    Public Property BaseDeDatos() As String
        Get
            Return pBaseDeDatos
        End Get
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public Property TablaOVista() As String
        Get
            Return pTablaOVista
        End Get
        Set(ByVal value As String)
            pTablaOVista = value
        End Set
    End Property

    Public Property CampoLlavePrimaria() As String
        Get
            Return pCampoLlavePrimaria
        End Get
        Set(ByVal value As String)
            pCampoLlavePrimaria = value
        End Set
    End Property

    Public Property LlavePrimaria() As Object
        Get
            Return pLlavePrimaria
        End Get
        Set(ByVal Value As Object)
            pLlavePrimaria = Value
        End Set
    End Property

    Public Property CampoLlave() As String
        Get
            Return pCampoLlave
        End Get
        Set(ByVal value As String)
            pCampoLlave = value
        End Set
    End Property

    Public Property CampoDescripcion() As String
        Get
            Return pCampoDescripcion
        End Get
        Set(ByVal value As String)
            pCampoDescripcion = value
        End Set
    End Property

    Public Property CampoFotografia() As String
        Get
            Return pCampoFotografia
        End Get
        Set(ByVal value As String)
            pCampoFotografia = value
        End Set
    End Property

    Public Property NombreDeUsuario() As String
        Get
            Return pNombreDeUsuario
        End Get
        Set(ByVal value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    ''' <summary>
    ''' Turns phone search on or off, shows or hides the phone controls, and moves the list down to
    ''' make room for them.
    ''' </summary>
    Public Property BuscarPorTelefono As Boolean
        Get
            Return pBuscarPorTelefono
        End Get
        Set(ByVal value As Boolean)
            pBuscarPorTelefono = value
            ' Suggestions load here only if the connection properties are already set; otherwise
            ' Load fills them.
            If BuscarPorTelefono = True Then
                If Servidor > "" And BaseDeDatos > "" Then
                    Call EspecificaAutoComplete()
                    Call LlenarFiltros()
                End If
            End If

            Me.lblTelefono.Visible = pBuscarPorTelefono
            Me.tbTelefono.Enabled = pBuscarPorTelefono
            Me.tbTelefono.Visible = pBuscarPorTelefono
            If pBuscarPorTelefono = True Then
                ' 63 leaves room for the phone row and 30 places the list right below the text
                ' search row.
                ListBox1.Top = 63
            Else
                ListBox1.Top = 30
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set only by Aceptar and reset to 0 by Leave when nothing was accepted.
    ''' </summary>
    Public ReadOnly Property NumeroDeRegistro As Integer
        Get
            Return pRegistro
        End Get
    End Property

    Public ReadOnly Property DescripcionDeRegistro As String
        Get
            Return pDescripcionDeRegistro
        End Get
    End Property

    ''' <summary>
    ''' F limits name searches to individuals, M to companies, and an empty value applies no limit.
    ''' </summary>
    Public WriteOnly Property PersonaFisicaOMoral As String
        Set(ByVal Value As String)
            pPersonaFisicaOMoral = Value
        End Set
    End Property

    Private Sub tbTelefono_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbTelefono.KeyDown

        Select Case e.KeyCode

            ' Enter in the phone box runs a phone search instead of the name search.
            Case Keys.Return
                'Permitir buscar el cliente por su numero telefonico
                Call BuscarElRegistroDelTelefono()

        End Select
    End Sub

    Private Sub tbTelefono_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbTelefono.KeyPress

        Select Case Asc(e.KeyChar)
            Case 0
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Like BuscarRegistros, but the query comes from the phone box; it refills ListBox1 and
    ''' arrRegistro in the same parallel order.
    ''' </summary>
    Private Sub BuscarElRegistroDelTelefono()
        Dim Consulta As String = "", CadenaPais As String = ""
        Dim oDrData As SqlClient.SqlDataReader

        Me.Cursor = Cursors.WaitCursor
        ListBox1.Items.Clear()

        ' ArmaCriterioDeBusqueda always starts with Select, so the emptiness check passes and the
        ' query runs even with a blank phone.
        Consulta = ArmaCriterioDeBusqueda()

        If Consulta.Trim > "" Then
            oDrData = Me.oConsGenerica.ConsultaGenericaDeInformacion(Me.BaseDeDatos, Me.Servidor, Consulta)
            If oDrData.HasRows Then
                If oDrData.HasRows Then
                    Dim intCuentaRegCol As Integer = 0
                    Do While oDrData.Read()
                        ReDim Preserve arrRegistro(intCuentaRegCol)
                        arrRegistro(intCuentaRegCol) = oDrData.Item(CampoLlave)
                        ListBox1.Items.Add(oDrData.Item(Me.CampoDescripcion))
                        intCuentaRegCol += 1
                    Loop
                End If
            Else
                MsgBox("No existen registros que cumplan el criterio de busqueda asignado.", MsgBoxStyle.Exclamation, "NO SE ENCONTRO INFORMACION")
            End If
            oDrData.Close()
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns a query on TablaOVista that assumes Telefono and Nombre columns exist.
    ''' </summary>
    Private Function ArmaCriterioDeBusqueda() As String
        Dim Criterio As String = ""

        Criterio = "Select * from " & Me.TablaOVista

        ' Fewer than 10 characters is a prefix match, so "55512" gives Telefono like '55512%'; a
        ' blank box adds no filter.
        If Len(tbTelefono.Text.Trim) < 10 Then
            Criterio += IIf(Len(tbTelefono.Text.Trim) > 0, " Where Telefono like '" & tbTelefono.Text.Trim.Replace("'", "''") & "%' Order by Nombre", "")
        ElseIf Len(tbTelefono.Text.Trim) = 10 Then
            Criterio += IIf(Len(tbTelefono.Text.Trim) > 0, " Where Telefono = '" & tbTelefono.Text.Trim.Replace("'", "''") & "' Order by Nombre", "")
        End If

        Return Criterio
    End Function
End Class
