Imports evdeRia
Imports clsProcGenerales
Imports clsBuscar
Imports C1.Win.C1List
Imports clsCapturarPagoCXP


Partial Public Class ucCapturaDeProductos
  Inherits System.Windows.Forms.UserControl

#Region " Declaraciones "

  Dim Registrado As Boolean = False
  Dim pServidor As String = ""              'Servidor con la base de datos de trabajo
  Dim pBaseDeDatos As String = ""           'Base de datos de trabajo
  Dim pProcesoDeOperacion As Integer = 0    'Que proceso se debe ejecutar al guardar el registro
  Dim pProveedor As Integer = 0             'Clave del proveedor que se utilizará para generar la transacción
  Dim pCuenta As Integer = 0                'Clave del PCXP que se utilizará 
  Dim pNombreProveedor As String = ""       'Nombre del proveedor
  Dim pNombreDeUsuario As String = ""       'Nombre genérico del usuario (varios usarios, una sola clave)
  Dim pCerrandoLaVentana As Integer = 0     'Determina si la ventana está siendo cerrada por el usuario
  Dim Almacen As Integer = 0                'Clave del almacen donde se entra la remisión(es)

  Dim CreandoRegistro As Boolean = False    'Evita que se meta más de una línea de captura en la tabla de impuestos del producto
  Dim CargandoGrid As Boolean = False       'Evita volver a ejecutar el evento que se ejecuta cuando se lee algo del grid
  Dim ProcesarImpuestos As Boolean = True   'Permite ejecutar o no el proceso de impuestos cuando se encuentra calculando el total de la línea
  ''' <summary>
  ''' Starts at 0, which is neither direction.
  ''' </summary>
  Dim Calculando As Integer = 0             'Da el sentido del cálculo (hacia adelante  2 o hacia atrás 1)

  Dim tProducto As String = ""

  Dim gColumna As Integer = 0               'Columna actual 
  Dim gRegistro As Integer = 0              'Registro actual 

  ''' <summary>
  ''' Starts True, so the control counts as loading from construction onward.
  ''' </summary>
  Dim Cargando As Boolean = True


  ''' <summary>
  ''' These helpers are created with each control, before InitializeComponent runs in the
  ''' constructor.
  ''' </summary>
  Dim oMantGenerales As New clsMantGenerales
  Dim oMantAlmacenes As New clsMantAlmacenes
  Dim oConsUdM As New clsConsUniDeMedida
  Dim oConsExistencia As New clsMantExistencias
  Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
  Dim PermitirSeleccionarAlmacen As Boolean = False 'Si se permite el cambio de almacen
  Dim AlmacenPoliticas As String = "" 'Almacenes con capturas de producto bajo las reglas del inventario. 

#End Region

  Public Sub New()
    InitializeComponent()
  End Sub

  'System.Windows.Forms.UserControl reemplaza a Dispose para limpiar la lista de componentes.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' Try/Finally makes sure the base Dispose still runs if disposing the components throws.
    Try
      ' Components are released only on an explicit Dispose; on the finalizer path disposing is
      ' False and managed objects are left alone.
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Requerido por el Diseñador de Windows Forms

End Class
