Imports System.Data.SqlClient

''' <summary>
''' Agrega una cuenta financiera (institución, RFC y cuenta) al almacén que recibe; la ventana del
''' almacén la abre desde "Agregar Cuentas" (evdeRia.clsMantAlmacenes.GrabarCuentaFinanciera).
''' </summary>
Public Class frmAgregarCuentasFinancieras

    ''' <summary>
    ''' Saves one financial account for the warehouse set in Almacen. Load fills cboInstitucion and
    ''' ArrBancos from the bank query, and Aceptar sends the ArrBancos entry at the chosen combo
    ''' index together with the trimmed RFC and account. Servidor and BaseDeDatos must be set before
    ''' the form loads, because Load queries with them.
    ''' </summary>
    Dim pServidor As String = ""
    Dim pBaseDeDatos As String = ""
    Dim pAlmacen As Integer = 0
    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
    Dim oConsBancos As New evdeRia.clsConsBancos
    Dim oMantAlmacenes As New evdeRia.clsMantAlmacenes
    ''' <summary>
    ''' Filled by LlenarComboArrayA in Load. btnAceptar_Click reads it at
    ''' cboInstitucion.SelectedIndex, so its order must match the combo items.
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
    Public WriteOnly Property Almacen() As Integer
        Set(ByVal value As Integer)
            pAlmacen = value
        End Set
    End Property

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If cboInstitucion.SelectedIndex < 0 Then
            MsgBox("Debe seleccionar una institucion financiera.", MsgBoxStyle.Exclamation, "INSTITUCION FINANCIERA")
            Exit Sub
        End If
        ' Only the institution and the account are required; the RFC may be saved empty.
        If txtCuenta.Text.Trim = "" Then
            MsgBox("Debe especificar una cuenta.", MsgBoxStyle.Exclamation, "NUMERO DE CUENTA")
            Exit Sub
        End If

        Dim dr As SqlDataReader = oMantAlmacenes.GrabarCuentaFinanciera(pBaseDeDatos, pServidor, pAlmacen, ArrBancos(cboInstitucion.SelectedIndex), txtRFC.Text.Trim, txtCuenta.Text.Trim)
        ' Only a first row whose Resultado is "NOK" counts as a failure, so a reader with no rows
        ' is treated as saved.
        If dr.Read() AndAlso dr("Resultado") = "NOK" Then
            MsgBox("Ha ocurrido un error al registrar la CUENTA FINANCIERA. Notifique a su administrador de sistemas.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR CUENTA FINANCIERA")
            dr.Close()
            Exit Sub
        End If
        dr.Close()
        ' Hiding a modal form ends ShowDialog and leaves the form for the caller to dispose.
        Me.Hide()
    End Sub

    Private Sub frmAgregarCuentasFinancieras_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dr As SqlDataReader = oConsBancos.ConsultaBancosPorNombre(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarComboArrayA(cboInstitucion, ArrBancos, dr, "Banco", "Descripcion")
        dr.Close()
        cboInstitucion.Focus()
    End Sub
End Class
