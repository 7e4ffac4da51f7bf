''' <summary>
''' A user control that opens a cash register for a warehouse, or records up to six cash increments
''' on a register already opened today. The host sets Almacen, Caja, Servidor and BaseDeDatos and
''' then calls ControlesInicioOperacion, which loads the warehouse, the register and today's
''' register state from the database. From that state it enables opening with a float, adding
''' increments, or nothing when the register is closed. btnAbrir_Click and btnModificar_Click write
''' through oCajas and raise btnSalirClick on success. The text box handlers filter keys, reformat
''' amounts and keep txtTotalDeEfectivo current through SumarizarTotales.
''' </summary>
Public Class ucAbrirCaja
  ''' <summary>
  ''' Raised only by btnSalir_Click, after a successful open or modify, so the host can close or
  ''' hide the control.
  ''' </summary>
  Public Event btnSalirClick()

#Region "Declaracion de objetos de clases y variables"
  ''' <summary>
  ''' Backing fields for the public properties at the end; every database call passes them, so the
  ''' host must set them before calling ControlesInicioOperacion.
  ''' </summary>
  Dim pAlmacen As Integer = 0
  ''' <summary>
  ''' With a value of 0 or less, ControlesInicioOperacion skips the register lookup but still
  ''' queries the register state with this number.
  ''' </summary>
  Dim pCaja As Integer = 0
  Dim pFechaLocal As Boolean = False
  Dim pServidor As String = ""
  Dim pBaseDeDatos As String = ""

  Private oProcGenerales As New clsProcGenerales.clsProcGenerales
  Private oAlmacenes As New evdeRia.clsMantAlmacenes
  Private oCajas As New evdeRia.clsMantCajas
  Private oConsCajas As New evdeRia.clsConsCajas
  Private oConsFechaHora As New evdeRia.clsConsFechaHora

  ''' <summary>
  ''' Readers returned by the query classes; ControlesInicioOperacion reads only the first row of
  ''' each.
  ''' </summary>
  Private rsEdoDeLaCaja As SqlClient.SqlDataReader
  Private rsAlmacen As SqlClient.SqlDataReader
  Private rsCaja As SqlClient.SqlDataReader
#End Region
  ''' <summary>
  ''' Clears every field, then looks up the warehouse, the register and today's state. No state row
  ''' enables opening, an open row enables modifying, and a closed row locks everything. If the
  ''' warehouse or register is missing, it shows a message and returns early, leaving the buttons as
  ''' they were.
  ''' </summary>
  Public Sub ControlesInicioOperacion()
    '//Inicializar controles
    Me.txtFechaDeOperacion.Text = Format(Now, "yyyy-MM-dd")
    Me.txtAlmacen.Text = ""
    Me.txtCaja.Text = ""
    Me.txtDescripcion.Text = ""
    Me.txtHoraDeApertura.Text = ""
    ' Setting this text fires TextChanged and so SumarizarTotales; the zero values keep its CDec
    ' calls valid.
    Me.txtEfectivoAlIniciarElDia.Text = Format(0, "0.00")
    Me.txtHoraIncremento1.Text = ""
    Me.txtHoraIncremento2.Text = ""
    Me.txtHoraIncremento3.Text = ""
    Me.txtHoraIncremento4.Text = ""
    Me.txtHoraIncremento5.Text = ""
    Me.txtHoraIncremento6.Text = ""
    ' Zero rather than empty text, so the CDec sums and the CDbl checks in the buttons accept the
    ' fields before anything is typed.
    Me.txtIncremento1.Text = "0.00"
    Me.txtIncremento2.Text = "0.00"
    Me.txtIncremento3.Text = "0.00"
    Me.txtIncremento4.Text = "0.00"
    Me.txtIncremento5.Text = "0.00"
    Me.txtIncremento6.Text = "0.00"
    Me.txtTotalDeEfectivo.Text = "0.00"

    'Buscar el numero de almacen en la tabla almacen
    Me.rsAlmacen = oAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, pAlmacen)
    If Me.rsAlmacen.HasRows Then
      Me.rsAlmacen.Read()
      ' A null name shows as empty text instead of failing in Trim.
      Me.txtAlmacen.Text = If(Not IsDBNull(Me.rsAlmacen("Nombre")), Trim(Me.rsAlmacen("Nombre")), "")
    Else
      MsgBox("No se encontro el Almacen, verifique", MsgBoxStyle.OkOnly, "ALMACEN NO ENCONTRADO")
      Exit Sub
    End If

    ' A register number of 0 or less leaves txtCaja and txtDescripcion empty.
    If pCaja > 0 Then
      'Buscar el numero de la caja en la tabla caja
      Me.rsCaja = oCajas.ConsultaDatosCaja(pBaseDeDatos, pServidor, pAlmacen, pCaja)
      If Me.rsCaja.HasRows Then
        Me.rsCaja.Read()
        ' Pads to three digits, so register 7 shows as "007".
        Me.txtCaja.Text = Format(pCaja, "000")
        Me.txtDescripcion.Text = "Caja numero: " & Format(pCaja, "000")
        Me.rsCaja.Close()
      Else
        Me.rsCaja.Close()
        MsgBox("No se encontro la caja, verifique", MsgBoxStyle.OkOnly, "CAJA NO ENCONTRADA")
        Exit Sub
      End If
    End If

    Dim dtmFechaHora As Date
    ' Takes the date and time from the database server, so the state query does not depend on the
    ' workstation clock.
    dtmFechaHora = Me.oConsFechaHora.ObtenerFechaYHora(pBaseDeDatos, pServidor)

    'Buscar los datos correspondientes al cierre previo
    Me.rsEdoDeLaCaja = Me.oConsCajas.ConsultaEstadoDeLaCaja(pBaseDeDatos, pServidor, pAlmacen, pCaja, Format(dtmFechaHora, "yyyy-MM-dd"))
    If Me.rsEdoDeLaCaja.HasRows Then
      Me.rsEdoDeLaCaja.Read()
      Me.txtHoraDeApertura.Text = Me.rsEdoDeLaCaja("Hora de operacion")
      Me.txtEfectivoAlIniciarElDia.Text = Format(Me.rsEdoDeLaCaja("Efectivo al iniciar el dia"), "###,###,###,##0.00")
      ' The "Caja cerrada" column is used directly as the condition, so it must convert to
      ' Boolean.
      If Me.rsEdoDeLaCaja("Caja cerrada") Then
        'Se encontro cerrada.
        Me.txtEfectivoAlIniciarElDia.Enabled = False
        Me.txtIncremento1.Enabled = False
        Me.txtIncremento2.Enabled = False
        Me.txtIncremento3.Enabled = False
        Me.txtIncremento4.Enabled = False
        Me.txtIncremento5.Enabled = False
        Me.txtIncremento6.Enabled = False
        MsgBox("La caja esta cerrada y no puede agregar mas movimientos. Verifique...", MsgBoxStyle.Critical, "CAJA CERRADA")
        Me.btnAbrir.Enabled = False
        Me.btnModificar.Enabled = False
      Else
        'Se encontro abierta
        'Desplegar el tipo de incrementos
        Me.txtEfectivoAlIniciarElDia.Enabled = False

        ' A null hour gives empty text through ToString, so unused slots show blank instead of
        ' failing.
        Me.txtHoraIncremento1.Text = IIf(Len(Trim(Me.rsEdoDeLaCaja("Hora de incremento 1").ToString.Trim)) > 0, Me.rsEdoDeLaCaja("Hora de incremento 1").ToString.Trim, "")
        Me.txtHoraIncremento2.Text = IIf(Len(Trim(Me.rsEdoDeLaCaja("Hora de incremento 2").ToString.Trim)) > 0, Me.rsEdoDeLaCaja("Hora de incremento 2").ToString.Trim, "")
        Me.txtHoraIncremento3.Text = IIf(Len(Trim(Me.rsEdoDeLaCaja("Hora de incremento 3").ToString.Trim)) > 0, Me.rsEdoDeLaCaja("Hora de incremento 3").ToString.Trim, "")
        Me.txtHoraIncremento4.Text = IIf(Len(Trim(Me.rsEdoDeLaCaja("Hora de incremento 4").ToString.Trim)) > 0, Me.rsEdoDeLaCaja("Hora de incremento 4").ToString.Trim, "")
        Me.txtHoraIncremento5.Text = IIf(Len(Trim(Me.rsEdoDeLaCaja("Hora de incremento 5").ToString.Trim)) > 0, Me.rsEdoDeLaCaja("Hora de incremento 5").ToString.Trim, "")
        Me.txtHoraIncremento6.Text = IIf(Len(Trim(Me.rsEdoDeLaCaja("Hora de incremento 6").ToString.Trim)) > 0, Me.rsEdoDeLaCaja("Hora de incremento 6").ToString.Trim, "")

        ' Positive amounts are shown with group separators, so 1500 becomes "1,500.00"; zero or
        ' negative amounts show "0.00".
        Me.txtIncremento1.Text = IIf(Me.rsEdoDeLaCaja("Importe de incremento 1") > 0, Format(Me.rsEdoDeLaCaja("Importe de incremento 1"), "###,###,###,##0.00"), "0.00")
        Me.txtIncremento2.Text = IIf(Me.rsEdoDeLaCaja("Importe de incremento 2") > 0, Format(Me.rsEdoDeLaCaja("Importe de incremento 2"), "###,###,###,##0.00"), "0.00")
        Me.txtIncremento3.Text = IIf(Me.rsEdoDeLaCaja("Importe de incremento 3") > 0, Format(Me.rsEdoDeLaCaja("Importe de incremento 3"), "###,###,###,##0.00"), "0.00")
        Me.txtIncremento4.Text = IIf(Me.rsEdoDeLaCaja("Importe de incremento 4") > 0, Format(Me.rsEdoDeLaCaja("Importe de incremento 4"), "###,###,###,##0.00"), "0.00")
        Me.txtIncremento5.Text = IIf(Me.rsEdoDeLaCaja("Importe de incremento 5") > 0, Format(Me.rsEdoDeLaCaja("Importe de incremento 5"), "###,###,###,##0.00"), "0.00")
        Me.txtIncremento6.Text = IIf(Me.rsEdoDeLaCaja("Importe de incremento 6") > 0, Format(Me.rsEdoDeLaCaja("Importe de incremento 6"), "###,###,###,##0.00"), "0.00")

        ' A slot that already holds an amount is locked, so saved increments cannot be edited and
        ' only empty slots take the next increment.
        Me.txtIncremento1.Enabled = IIf(Me.rsEdoDeLaCaja("Importe de incremento 1") > 0, False, True)
        Me.txtIncremento2.Enabled = IIf(Me.rsEdoDeLaCaja("Importe de incremento 2") > 0, False, True)
        Me.txtIncremento3.Enabled = IIf(Me.rsEdoDeLaCaja("Importe de incremento 3") > 0, False, True)
        Me.txtIncremento4.Enabled = IIf(Me.rsEdoDeLaCaja("Importe de incremento 4") > 0, False, True)
        Me.txtIncremento5.Enabled = IIf(Me.rsEdoDeLaCaja("Importe de incremento 5") > 0, False, True)
        Me.txtIncremento6.Enabled = IIf(Me.rsEdoDeLaCaja("Importe de incremento 6") > 0, False, True)
        Me.btnAbrir.Enabled = False
        Me.btnModificar.Enabled = True
      End If
    Else
      'No se encontro cerrada, se procede a su apertura
      Me.txtEfectivoAlIniciarElDia.Enabled = True
      Me.txtIncremento1.Enabled = False
      Me.txtIncremento2.Enabled = False
      Me.txtIncremento3.Enabled = False
      Me.txtIncremento4.Enabled = False
      Me.txtIncremento5.Enabled = False
      Me.txtIncremento6.Enabled = False
      Me.btnAbrir.Enabled = True
      Me.btnModificar.Enabled = False
    End If
  End Sub
#Region "Botones del formulario"
  ''' <summary>
  ''' Checks the total, asks for confirmation, then calls AbrirCaja with the server date and time,
  ''' the float, six empty increment pairs (null hour, zero amount) and False in the flag that
  ''' follows them. On an "OK" result, it shows the opening hour and raises btnSalirClick.
  ''' </summary>
  Private Sub btnAbrir_Click(ByVal sender As Object,
                             ByVal e As System.EventArgs) Handles btnAbrir.Click
    Dim rsTabla As SqlClient.SqlDataReader = Nothing

    ' On opening, the increments are disabled and zero, so the total equals the float; a total of
    ' "0.00" returns focus to the float box.
    If CDbl(Me.txtTotalDeEfectivo.Text) <= 0 Then
      MsgBox("Su fondo de caja es menor o igual a cero, debe digitar una cantidad valida", MsgBoxStyle.OkOnly, "FONDO DE CAJA")
      Me.txtEfectivoAlIniciarElDia.Focus()
      Exit Sub
    End If

    Dim dtmFechaHora As Date
    dtmFechaHora = Me.oConsFechaHora.ObtenerFechaYHora(pBaseDeDatos, pServidor)

    ' Answering No skips the call completely, so no reader is created or closed.
    If MsgBox("La caja no. " & pCaja & " será abierta, desea continuar...?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ABRIR CAJA") = MsgBoxResult.Yes Then
      rsTabla = Me.oCajas.AbrirCaja(pBaseDeDatos, pServidor, pAlmacen, pCaja, Format(dtmFechaHora, "yyyy-MM-dd"),
                                    Format(dtmFechaHora, "HH:mm:ss"),
                                    CDec(Me.txtEfectivoAlIniciarElDia.Text),
                                    DBNull.Value, 0D, DBNull.Value, 0D, DBNull.Value, 0D,
                                    DBNull.Value, 0D, DBNull.Value, 0D, DBNull.Value, 0D,
                                    False, DBNull.Value, DBNull.Value)
      ' With no rows, an error message is shown. A row whose Resultado is not "OK" closes the
      ' reader without a message, and the control stays as it is.
      If rsTabla.HasRows Then
        rsTabla.Read()
        If rsTabla.Item("Resultado") = "OK" Then
          Me.txtHoraDeApertura.Text = Format(dtmFechaHora, "HH:mm:ss")
          MsgBox("Caja abierta", MsgBoxStyle.Information, "CAJA ABIERTA")
          ' Raises btnSalirClick so the host can leave the control after the register is opened.
          Me.btnSalir_Click()
        End If
      Else
        MsgBox("Ocurrió un error al abrir la caja", MsgBoxStyle.Information, "LA CAJA NO HA SIDO ABIERTA")
      End If
      rsTabla.Close()
    End If
  End Sub

  ''' <summary>
  ''' Sends the whole register row back: the operation date from txtFechaDeOperacion, the loaded
  ''' opening hour, the float and six hour/amount pairs. Saved slots go back unchanged, and newly
  ''' typed slots carry the hour stamped in their LostFocus handler.
  ''' </summary>
  Private Sub btnModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModificar.Click
    Dim rsTabla As SqlClient.SqlDataReader = Nothing

    If CDbl(Me.txtTotalDeEfectivo.Text) <= 0 Then
      MsgBox("Su fondo de caja es menor o igual a cero, debe digitar una cantidad valida", MsgBoxStyle.OkOnly, "FONDO DE CAJA")
      Me.txtEfectivoAlIniciarElDia.Focus()
      Exit Sub
    End If

    ' An empty hour becomes DBNull so that slot's hour is sent as null; otherwise the text, such
    ' as "14:05:33", is passed as it is.
    Dim dtmHoraIncremento1 As Object = IIf(Len(Me.txtHoraIncremento1.Text.Trim) > 0, Me.txtHoraIncremento1.Text.Trim, DBNull.Value)
    Dim dtmHoraIncremento2 As Object = IIf(Len(Me.txtHoraIncremento2.Text.Trim) > 0, Me.txtHoraIncremento2.Text.Trim, DBNull.Value)
    Dim dtmHoraIncremento3 As Object = IIf(Len(Me.txtHoraIncremento3.Text.Trim) > 0, Me.txtHoraIncremento3.Text.Trim, DBNull.Value)
    Dim dtmHoraIncremento4 As Object = IIf(Len(Me.txtHoraIncremento4.Text.Trim) > 0, Me.txtHoraIncremento4.Text.Trim, DBNull.Value)
    Dim dtmHoraIncremento5 As Object = IIf(Len(Me.txtHoraIncremento5.Text.Trim) > 0, Me.txtHoraIncremento5.Text.Trim, DBNull.Value)
    Dim dtmHoraIncremento6 As Object = IIf(Len(Me.txtHoraIncremento6.Text.Trim) > 0, Me.txtHoraIncremento6.Text.Trim, DBNull.Value)

    If MsgBox("La caja no. " & pCaja & " será incrementada, desea continuar...?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "MODIFICAR CAJA") = MsgBoxResult.Yes Then
      ' Me.Almacen returns pAlmacen, so the warehouse key matches the one used by the other calls.
      rsTabla = Me.oCajas.ModificarFondoDeCaja(pBaseDeDatos, pServidor, Me.Almacen, pCaja, Me.txtFechaDeOperacion.Text, Me.txtHoraDeApertura.Text, CDec(Me.txtEfectivoAlIniciarElDia.Text),
                                              dtmHoraIncremento1, CDec(Me.txtIncremento1.Text),
                                              dtmHoraIncremento2, CDec(Me.txtIncremento2.Text),
                                              dtmHoraIncremento3, CDec(Me.txtIncremento3.Text),
                                              dtmHoraIncremento4, CDec(Me.txtIncremento4.Text),
                                              dtmHoraIncremento5, CDec(Me.txtIncremento5.Text),
                                              dtmHoraIncremento6, CDec(Me.txtIncremento6.Text))


      If rsTabla.HasRows Then
        rsTabla.Read()
        ' Only an "OK" result closes the control. Any other result, or no row at all, shows the
        ' same error and leaves the form open for another try.
        If rsTabla.Item("Resultado") = "OK" Then
          MsgBox("Fondo de caja modificado. Incremento aplicado", MsgBoxStyle.Information, "FONDO DE CAJA MODIFICADO")
          Me.btnSalir_Click()
        Else
          MsgBox("Ocurrió un error al modificar el fondo de caja", MsgBoxStyle.Information, "EL FONDO DE CAJA NO HA SIDO MODIFICADO")
        End If
      Else
        MsgBox("Ocurrió un error al modificar el fondo de caja", MsgBoxStyle.Information, "EL FONDO DE CAJA NO HA SIDO MODIFICADO")
      End If
      rsTabla.Close()
    End If
  End Sub

  ''' <summary>
  ''' Has no Handles clause; the two button handlers call it directly after a successful write.
  ''' </summary>
  Private Sub btnSalir_Click()
    RaiseEvent btnSalirClick()
  End Sub
#End Region

  ''' <summary>
  ''' Selecting all the text makes the next typed digit replace the current value.
  ''' </summary>
  Private Sub txtEfectivoAlIniciarElDia_GotFocus(ByVal sender As Object,
                                                 ByVal e As System.EventArgs) Handles txtEfectivoAlIniciarElDia.GotFocus
    Me.txtEfectivoAlIniciarElDia.SelectAll()
  End Sub

  ''' <summary>
  ''' Each change recomputes the total, so the open check in btnAbrir_Click sees the float as it is
  ''' typed.
  ''' </summary>
  Private Sub txtEfectivoAlIniciarElDia_TextChanged(ByVal sender As Object,
                                                    ByVal e As System.EventArgs) Handles txtEfectivoAlIniciarElDia.TextChanged
    Me.oProcGenerales.ValidaQueElTextoNoQuedeVacio(sender)
    Me.SumarizarTotales()
  End Sub

  Private Sub SumarizarTotales()
    ' Non-numeric float or increment text, such as "15..", is reset to "0.00" so the CDec calls
    ' below do not throw. For example, a float of 500 with increments of 100 and 50.5 gives "650.50".
    ' The reset float is selected, as an emptied box is, so the next digit replaces it.
    If Not IsNumeric(Me.txtEfectivoAlIniciarElDia.Text) Then
      ' Setting the text fires TextChanged again, which calls this method once more; the new text
      ' is numeric, so the nesting stops there.
      Me.txtEfectivoAlIniciarElDia.Text = Format(0, "0.00")
      Me.txtEfectivoAlIniciarElDia.SelectAll()
    End If
    If Not IsNumeric(Me.txtIncremento1.Text) Then Me.txtIncremento1.Text = Format(0, "0.00")
    If Not IsNumeric(Me.txtIncremento2.Text) Then Me.txtIncremento2.Text = Format(0, "0.00")
    If Not IsNumeric(Me.txtIncremento3.Text) Then Me.txtIncremento3.Text = Format(0, "0.00")
    If Not IsNumeric(Me.txtIncremento4.Text) Then Me.txtIncremento4.Text = Format(0, "0.00")
    If Not IsNumeric(Me.txtIncremento5.Text) Then Me.txtIncremento5.Text = Format(0, "0.00")
    If Not IsNumeric(Me.txtIncremento6.Text) Then Me.txtIncremento6.Text = Format(0, "0.00")

    ' Group separators are added, so a sum of 1234.5 shows as "1,234.50"; the CDbl checks in the
    ' button handlers read this text.
    Me.txtTotalDeEfectivo.Text = Format(CDec(Me.txtEfectivoAlIniciarElDia.Text) +
                              CDec(Me.txtIncremento1.Text) +
                              CDec(Me.txtIncremento2.Text) +
                              CDec(Me.txtIncremento3.Text) +
                              CDec(Me.txtIncremento4.Text) +
                              CDec(Me.txtIncremento5.Text) +
                              CDec(Me.txtIncremento6.Text), "###,###,###,##0.00")
  End Sub

  ''' <summary>
  ''' Allows backspace (8), digits (48 to 57) and the period, and rejects every other key. Enter
  ''' (13) calls the open handler; this box is enabled only when the register has no state row for
  ''' today.
  ''' </summary>
  Private Sub txtEfectivoAlIniciarElDia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEfectivoAlIniciarElDia.KeyPress
    Dim KeyAscii As Short = Asc(UCase(e.KeyChar))

    Select Case KeyAscii
      Case 8 'Pressing backspace.
      Case 48 To 57 'Allow 0 to 9.
      Case Asc(".") 'El punto es permitido
      Case 13
        btnAbrir_Click(sender, e)
      ' Setting e.Handled stops the character from reaching the box.
      Case Else : KeyAscii = 0 'Cancels keystrokes.
        e.Handled = True
    End Select
  End Sub

  Private Sub txtEfectivoAlIniciarElDia_LostFocus(ByVal sender As Object,
                                                  ByVal e As System.EventArgs) Handles txtEfectivoAlIniciarElDia.LostFocus
    ' Reformats on leaving the box, so "1500" becomes "1,500.00"; the change fires TextChanged,
    ' which recomputes the total.
    Me.txtEfectivoAlIniciarElDia.Text = Format(CDec(Me.txtEfectivoAlIniciarElDia.Text), "###,###,##0.00")
  End Sub

  ''' <summary>
  ''' Shared by all six increment boxes; sender is the box that changed.
  ''' </summary>
  Private Sub txtIncremento1_TextChanged(ByVal sender As Object,
                                     ByVal e As System.EventArgs) Handles txtIncremento1.TextChanged, txtIncremento2.TextChanged, txtIncremento3.TextChanged, txtIncremento4.TextChanged, txtIncremento5.TextChanged, txtIncremento6.TextChanged
    Me.oProcGenerales.ValidaQueElTextoNoQuedeVacio(sender)
  End Sub

  ''' <summary>
  ''' Highlights the increment box in yellow until its LostFocus handler paints it white, and
  ''' selects the paired hour box's text.
  ''' </summary>
  Private Sub txtIncremento1_GotFocus(ByVal sender As Object,
                                      ByVal e As System.EventArgs) Handles txtIncremento1.GotFocus, txtIncremento2.GotFocus, txtIncremento3.GotFocus, txtIncremento4.GotFocus, txtIncremento5.GotFocus, txtIncremento6.GotFocus
    Me.oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)

    ' sender is an Object, so .name is resolved at run time and compared with the designer names
    ' of the six boxes.
    Select Case sender.name
      Case "txtIncremento1"
        Me.txtHoraIncremento1.SelectAll()
      Case "txtIncremento2"
        Me.txtHoraIncremento2.SelectAll()
      Case "txtIncremento3"
        Me.txtHoraIncremento3.SelectAll()
      Case "txtIncremento4"
        Me.txtHoraIncremento4.SelectAll()
      Case "txtIncremento5"
        Me.txtHoraIncremento5.SelectAll()
      Case "txtIncremento6"
        Me.txtHoraIncremento6.SelectAll()
    End Select
  End Sub

  ''' <summary>
  ''' The decision is made by SoloNumeros; a returned code of 0 means the key is rejected.
  ''' </summary>
  Private Sub txtIncrementos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIncremento1.KeyPress, txtIncremento2.KeyPress, txtIncremento3.KeyPress, txtIncremento4.KeyPress, txtIncremento5.KeyPress, txtIncremento6.KeyPress
    Dim KeyAscii As Short = Asc(UCase(e.KeyChar))
    KeyAscii = Me.oProcGenerales.SoloNumeros(KeyAscii, True)
    If KeyAscii = 0 Then e.Handled = True
  End Sub

  ''' <summary>
  ''' Reformats the amount with a "$" sign, so "200" becomes "$200.00". It stamps the paired hour
  ''' with the local time when the amount is positive, clears it when the amount is zero, then
  ''' recomputes the total and restores the white background.
  ''' </summary>
  Private Sub txtIncremento1_LostFocus(ByVal sender As Object,
                                       ByVal e As System.EventArgs) Handles txtIncremento1.LostFocus, txtIncremento2.LostFocus, txtIncremento3.LostFocus, txtIncremento4.LostFocus, txtIncremento5.LostFocus, txtIncremento6.LostFocus
    ' An amount that is not a number, such as "50..", counts as zero, so the CDec calls below do not throw.
    If Not IsNumeric(sender.Text) Then sender.Text = Format(0, "0.00")
    Select Case sender.name
      Case "txtIncremento1"
        Me.txtIncremento1.Text = Format(CDec(Me.txtIncremento1.Text), "$###,###,###,##0.00")
        ' The hour comes from the local clock, unlike the server time used when opening;
        ' btnModificar_Click sends it as stored text.
        Me.txtHoraIncremento1.Text = IIf(CDbl(Me.txtIncremento1.Text) > 0, Format(Now, "HH:mm:ss"), "")
      Case "txtIncremento2"
        Me.txtIncremento2.Text = Format(CDec(Me.txtIncremento2.Text), "$###,###,###,##0.00")
        Me.txtHoraIncremento2.Text = IIf(CDbl(Me.txtIncremento2.Text) > 0, Format(Now, "HH:mm:ss"), "")
      Case "txtIncremento3"
        Me.txtIncremento3.Text = Format(CDec(Me.txtIncremento3.Text), "$###,###,###,##0.00")
        Me.txtHoraIncremento3.Text = IIf(CDbl(Me.txtIncremento3.Text) > 0, Format(Now, "HH:mm:ss"), "")
      Case "txtIncremento4"
        Me.txtIncremento4.Text = Format(CDec(Me.txtIncremento4.Text), "$###,###,###,##0.00")
        Me.txtHoraIncremento4.Text = IIf(CDbl(Me.txtIncremento4.Text) > 0, Format(Now, "HH:mm:ss"), "")
      Case "txtIncremento5"
        Me.txtIncremento5.Text = Format(CDec(Me.txtIncremento5.Text), "$###,###,###,##0.00")
        Me.txtHoraIncremento5.Text = IIf(CDbl(Me.txtIncremento5.Text) > 0, Format(Now, "HH:mm:ss"), "")
      Case "txtIncremento6"
        Me.txtIncremento6.Text = Format(CDec(Me.txtIncremento6.Text), "$###,###,###,##0.00")
        Me.txtHoraIncremento6.Text = IIf(CDbl(Me.txtIncremento6.Text) > 0, Format(Now, "HH:mm:ss"), "")
    End Select
    ' The increment boxes' TextChanged handler does not total, so the total is updated here on
    ' leaving the box.
    Me.SumarizarTotales()
    Me.oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
  End Sub

  ''' <summary>
  ''' Returns False, shows a message and focuses the float box when the float is exactly zero;
  ''' otherwise it returns True.
  ''' </summary>
  Function ValidarInformacionIntroducida() As Boolean
    ValidarInformacionIntroducida = True
    If CDec(Me.txtEfectivoAlIniciarElDia.Text) = Decimal.Zero Then
      MsgBox("Debe especificar el importe del fondo con el que inicia el dia", MsgBoxStyle.Exclamation, "FONDO DE CAJA")
      ValidarInformacionIntroducida = False
      Me.txtEfectivoAlIniciarElDia.Focus()
    Else
    End If
  End Function

  ''' <summary>
  ''' The attributes show the property in the designer's property grid under the "Almacen" category.
  ''' </summary>
  <System.ComponentModel.Browsable(True),
  System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always),
  System.ComponentModel.Category("Almacen"),
  System.ComponentModel.Description("Asigna u obtiene el número de almacen de trabajo."),
  System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
  Public Property Almacen() As Integer
    Set(ByVal value As Integer)
      pAlmacen = value
    End Set
    Get
      Return pAlmacen
    End Get
  End Property

  ''' <summary>
  ''' Register number; it is used in the lookups and shown in the confirmation messages.
  ''' </summary>
  Public Property Caja() As Integer
    Set(ByVal value As Integer)
      pCaja = value
    End Set
    Get
      Return pCaja
    End Get
  End Property

  Public Property FechaLocal() As Boolean
    Set(ByVal value As Boolean)
      pFechaLocal = value
    End Set
    Get
      Return pFechaLocal
    End Get
  End Property

  ''' <summary>
  ''' Server name, passed with the database name to every query class call.
  ''' </summary>
  Public Property Servidor() As String
    Set(ByVal value As String)
      pServidor = value
    End Set
    Get
      Return pServidor
    End Get
  End Property

  ''' <summary>
  ''' Database name; every query class call takes it first, followed by the server.
  ''' </summary>
  Public Property BaseDeDatos() As String
    Set(ByVal value As String)
      pBaseDeDatos = value
    End Set
    Get
      Return pBaseDeDatos
    End Get
  End Property
End Class
