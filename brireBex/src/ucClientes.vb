' A Windows Forms user control that holds form-level state for working with client records, along
' with a set of helper objects. The constructor only builds the designer layout. Dispose releases
' the designer's component container before handing off to the base control.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class ucClientes
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Private myDS As New DataSet  ' para utilizar los datos que son comunes a todas las tablas y no varían al cambiar de registro
    Private tPaises As New DataTable("Paises")
    Private tEstados As New DataTable("Estados")
    Private tMunicipios As New DataTable("Municipios")

    Private pCliente As Int32 = 0
    Private pNomCliente As String = Nothing
    Private pAgregarCliente As Boolean = False
    Private pAlmacen As Int32 = 0
    Private pNombreDeUsuario As String = Nothing
    Private pRegistro As Int32 = 0
    Private pProcesoDeOperacion As Int32 = 0
    Private RutaArchivoUtilerias As String = Nothing
    Private PersonaFisicaOMoral As String = ""
    Private ManejaSistemaDePuntos As Boolean = False
    Private RFCAnterior As String = ""
    Private BaseDeDatosPEMCL As String = "EMCL"
    Private objStreamWriter As System.IO.StreamWriter

    ''' <summary>
    ''' These helper instances are created by field initializers, so they already exist when the
    ''' constructor body calls InitializeComponent.
    ''' </summary>
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales
    Private oMantEmpresas As New evdeRia.clsMantEmpresas
    Private oMantClientes As New evdeRia.clsMantClientes
    Private oMantListasDePrecios As New evdeRia.clsMantListasDePrecios
    Private oMantPEMCL As New evdeRia.clsMantPEMCL
    Private oMantOpCaja As New evdeRia.clsMantOpCaja
    Private oMantExecutables As New evdeRia.clsMantExecutables
    Private oConsAddendas As New evdeRia.clsConsAddendaRenmeno

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure base disposal still runs if components.Dispose throws.
        Try
            ' When disposing is False, as on the finalizer path, managed components are left
            ' alone, and a Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
