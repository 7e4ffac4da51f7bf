' Collects a financial institution, an RFC and an account number and saves them as a financial
' account for one client. The caller must set Servidor, BaseDeDatos and Cliente before the form
' first loads, because loading queries the banks with them and saving passes all three. Loading
' fills the institution combo and ArrBancos together. Accepting validates, saves, checks the
' returned row and then hides the form so it can be shown again.
Imports System.Data.SqlClient
Public Class frmAgregarCuentasFinancieras

    Public Event ActualizarCuentas(ByVal Banco As String, ByVal Descripcion As String, ByVal RFC As String, ByVal Cuenta As String)

    Dim pServidor As String = ""
    Dim pBaseDeDatos As String = ""
    Dim pCliente As Integer = 0
    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
    Dim oConsBancos As New evdeRia.clsConsBancos
    Dim oMantBancos As New evdeRia.clsMantBancos
    Dim oMantClientes As New evdeRia.clsMantClientes
    ''' <summary>
    ''' Indexed by the combo's SelectedIndex when saving, so its entries must line up one-to-one
    ''' with the combo items.
    ''' </summary>
    Dim ArrBancos As String()

    Public WriteOnly Property Servidor() As String
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property
    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property
    Public WriteOnly Property Cliente() As Integer
        Set(ByVal value As Integer)
            pCliente = value
        End Set
    End Property

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim dr As SqlDataReader = Nothing

        If cboInstitucion.Text = "" Then
            MsgBox("Debe seleccionar una institucion financiera.", MsgBoxStyle.Exclamation, "INSTITUCION FINANCIERA")
            Exit Sub
        End If
        If txtCuenta.Text.Trim = "" Then
            MsgBox("Debe especificar una cuenta.", MsgBoxStyle.Exclamation, "NUMERO DE CUENTA")
            Exit Sub
        End If

        ' The bank value comes from ArrBancos, not from the combo text, so the key sent matches
        ' the selected item's position.
        dr = oMantClientes.GrabarCuentaFinanciera(pBaseDeDatos, pServidor, pCliente, ArrBancos(cboInstitucion.SelectedIndex), txtRFC.Text.Trim, txtCuenta.Text.Trim)
        ' A reader with no rows is treated as success.
        If dr.HasRows = True Then
            dr.Read()
            ' Only "NOK" counts as a failure; any other value clears and hides the form.
            If dr("Resultado") = "NOK" Then
                MsgBox("Ha ocurrido un error al registrar la CUENTA FINANCIERA. Notifique a su administrador de sistemas.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR CUENTA FINANCIERA")
                dr.Close()
                Exit Sub
            End If
        End If
        dr.Close()
        LimpiarCampos()
        ' Hiding keeps the instance, so Load does not run again and the combo stays filled for the
        ' next use.
        Me.Hide()
    End Sub

    Private Sub LlenarCombos()
        Dim dr As SqlDataReader = Nothing

        dr = oConsBancos.ConsultaBancosPorNombre(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarComboArrayA(cboInstitucion, ArrBancos, dr, "Banco", "Descripcion")
        dr.Close()
    End Sub
    Private Sub LimpiarCampos()
        ' With -1 the combo text is empty, so the accept check rejects until an institution is
        ' chosen again.
        cboInstitucion.SelectedIndex = -1
        txtRFC.Text = ""
        txtCuenta.Text = ""
    End Sub
    Private Sub frmAgregarCuentasFinancieras_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LlenarCombos()
        cboInstitucion.Select()
        cboInstitucion.Focus()
    End Sub

    Private Sub txtCuenta_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCuenta.Validating
        ' Empty text skips validation here; the accept button reports a missing account instead.
        If txtCuenta.Text.Trim > "" Then
            ' The pattern is anchored, so the whole text must be 10 to 50 letters, digits or
            ' underscores; "AB-1234567890" is rejected.
            If ValidaCuentaEmisorReceptor(txtCuenta.Text.Trim, "^[A-Z0-9_]{10,50}$") = False Then
                MsgBox("La cuenta especificada no cumple con las reglas de obligatoriedad publicadas en la página del SAT", MsgBoxStyle.Critical, "NUMERO DE CUENTA NO VALIDA")
                ' Cancelling keeps focus in the account box until the text matches.
                e.Cancel = True
            End If
        End If
    End Sub

    Private Function ValidaCuentaEmisorReceptor(Cuenta, Pattern) As Boolean
        Dim IsValid As Boolean = True

        Try
            ' IgnoreCase also accepts lowercase letters. A match exceeding 250 ms is reported as
            ' invalid.
            IsValid = System.Text.RegularExpressions.Regex.IsMatch(Cuenta, Pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase, TimeSpan.FromMilliseconds(250))
        Catch e As System.Text.RegularExpressions.RegexMatchTimeoutException
            IsValid = False
        End Try
        Return IsValid
    End Function
End Class
