' Holds a Windows Forms user control's shared state: connection values, helper objects created
' with each instance, photo fields and flags, plus the dispose override that releases designer
' components.
Option Explicit On
Option Strict On

Partial Public Class ucAlmacen
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer

    Private pCliente As Integer = 0
    ''' <summary>
    ''' These four are typed Object, so under Option Strict each read needs an explicit conversion.
    ''' </summary>
    Private pAlmacen As Object = Nothing
    Private pServidor As Object = Nothing
    Private pBaseDeDatos As Object = Nothing
    Private pNombreDeUsuario As Object = Nothing

    ''' <summary>
    ''' Field initializers run before the constructor body, so these helpers exist before
    ''' InitializeComponent is called.
    ''' </summary>
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales
    Private oMantGenerales As New evdeRia.clsMantGenerales()
    Private oMantAlmacenes As New evdeRia.clsMantAlmacenes()
    Private oConsTiposMov As New evdeRia.clsConsTiposDeMovimiento()
    Private oConsConceptos As New evdeRia.clsConsConcDeMovto()
    Private oConsTipoDocumento As New evdeRia.clsConsTpoDeDocto()
    Private oMantListasDePrecios As New evdeRia.clsMantListasDePrecios()
    Private oMantClientes As New evdeRia.clsMantClientes()

    Private RutaDeLaFoto As String = ""
    Private NombreDeLaFoto As String = ""
    Private ExtensionDeLaFoto As String = ""
    Private PersonaFisicaOMoral As String = ""
    Private Cargando As Boolean = True
    Private UtilizarMargenDeUtilidad As Boolean = False
    Private PermitirSeleccionarAlmacen As Boolean = False
    Private CodigoDeAutorizacionG3S As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base Dispose runs even if releasing the components throws.
        Try
            ' When disposing is False, managed components are left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
