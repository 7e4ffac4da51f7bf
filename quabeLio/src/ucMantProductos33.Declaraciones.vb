#Region "Imports"
Imports System.ComponentModel
#End Region

Partial Public Class ucMantProductos33
    Inherits System.Windows.Forms.UserControl

#Region "Declaracion de Variables"

    'Requerido por el Diseñador de Windows Forms


    'Declaracion para el control de las Listas de Precios
    Private CantidadDeListas As Integer = 0 'Cantidad de Listas de Precios que se tienen registradas
    Private ProcesoDeOperacion As Integer = 0
    Private UsarMargenDeUtilidad As Boolean = False
    Private EnterCapturado As Boolean = False
    Private CopiarPrecios As Boolean = False
    Private CambiandoDeImagen As Boolean = False
    Private BorrandoSerie As Boolean = False
    Private CantNdS As Integer = 0
    Private CantPdK As Integer = 0
    Private SinPrecios As Boolean = True
    ''' <summary>
    ''' -1 lies outside any 0-based index, so it marks that no element has been selected yet.
    ''' </summary>
    Private lvElementoSeleccionado As Integer = -1

    ''' <summary>
    ''' These objects are built by field initializers, which run before InitializeComponent in New,
    ''' so they already exist when designer-raised events fire.
    ''' </summary>
    Private oMantAlmacenes As New evdeRia.clsMantAlmacenes 'Clase para crear objetos a todos los Almacenes
    Private oMantNumDeSerie As New evdeRia.clsMantNumDeSerie 'Clase para crear objetos a todos los Numeros de Serie
    Private oMantTdM As New evdeRia.clsMantTpoDeMoneda 'Clase para crear objetos a todos los Tipos de Monedas
    Private oMantListasDePrecios As New evdeRia.clsMantListasDePrecios 'Clase para crear objetos a todas las Listas de Precios
    Private oMantParametrosGenerales As New evdeRia.clsMantParametrosGenerales 'Clase para crear objetos de Parametros Generales
    Private oConsPresentacion As New evdeRia.clsConsPresentacion 'Clase para crear objetos a todas las Presentaciones
    Private oConsUdM As New evdeRia.clsConsUniDeMedida 'Clase para crear objetos a todas las Unidades de Medida
    Private oConsMarca As New evdeRia.clsConsMarcas 'Clase para crear objetos a todas las Marcas de los Productos
    Private oConsDepto As New evdeRia.clsConsDepartamentos 'Clase para crear objetos a todos los Departamentos
    Private oConsFamilia As New evdeRia.clsConsFamilias 'Clase para crear objetos a todas las Familias
    Private oConsProveedor As New evdeRia.clsConsProveedores 'Clase para crear objetos a todos los Proveedores
    Private oConsColor As New evdeRia.clsConsColores 'Clase para crear objetos a todos los Colores
    Private oConsTalla As New evdeRia.clsConsTallas 'Clase para crear objetos a todas las Tallas
    Private oConsTdM As New evdeRia.clsConsTpoDeMoneda 'Clase para crear objetos a todos los Tipos de Monedas
    Private oMantPorcGenerales As New evdeRia.clsMantPorcGenerales 'Clase para crear objetos de los Porcentajes Generales
    Private oConsCatSAT As New evdeRia.clsConsCatSAT 'Clase para consultar a la tabla de CatSAT
    Private oConsImagenes As New evdeRia.clsConsProductos 'Clase para consultar las imagenes
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, where managed objects
            ' must not be touched. components stays Nothing if the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Kept in Finally so the base control is released even if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
