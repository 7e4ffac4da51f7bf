' Holds the control's state fields with their starting values, builds its components in the
' constructor, and releases them on disposal.
Imports evdeRia.ClsConexion
Imports clsBuscarP.clsBuscarP

Partial Public Class ucPaginaWeb
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms

    Private Cargando As Boolean = False
    Private CerrarPorEscape As Boolean = False

    ''' <summary>
    ''' Starts at -1, which no zero-based index can equal.
    ''' </summary>
    Private lvElementoSeleccionado As Int32 = -1

    ''' <summary>
    ''' Each column and row pair starts at -1, below any valid zero-based position.
    ''' </summary>
    Private ColumnaOPO As Int32 = -1
    Private RenglonOPO As Int32 = -1
    Private ColumnaDPR As Int32 = -1
    Private RenglonDPR As Int32 = -1
    Private ColumnaARCO As Int32 = -1
    Private RenglonARCO As Int32 = -1
    Private ColumnaNH As Int32 = -1
    Private RenglonNH As Int32 = -1

    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pAlmacen As Int32 = 0
    Private pNombreDeUsuario As String = ""
    Private pUsuario As String = ""

    Private pServicioPaginaWeb As Boolean = False
    Private pServicioWebSuspendido As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are disposed only on an explicit Dispose call, when disposing is True.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
