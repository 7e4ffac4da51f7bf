''' <summary>
''' Lo que comparten la caja, el cotizador y sus diálogos: las clases de datos y de utilerías, los generadores de
''' factura y las clases de impresión que usan, y si la última búsqueda de producto se cerró con Escape.
''' </summary>
Module mdlDefinicionesGlobales
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales

    Public oMantCotizaciones As New evdeRia.clsMantCotizaciones
    Public oMantOpCaja As New evdeRia.clsMantOpCaja
    Public oMantClientes As New evdeRia.clsMantClientes
    Public oMantCajas As New evdeRia.clsMantCajas
    Public oMantProductos As New evdeRia.clsMantProductos
    Public oMantExecutables As New evdeRia.clsMantExecutables
    Public oMantPagos As New evdeRia.clsMantPagos
    Public oConsSubClientes As New evdeRia.clsConsSubClientes
    Public oMantVendedor As New evdeRia.clsMantVendedores

    Public oFactura As clsFactura.clsFactura
    Public oFactura33 As clsFactura.clsFactura33
    Public oFactura40 As clsFactura.clsFactura40
    Public oFactura33PPD As clsFactura.clsFactura33PPD
    Public oTraslado33 As clsFactura.clsTraslado33

    Public oImpTicket As clsImprimirTicket.clsImprimirTicket
    Public oImpNota As clsImprimirNota.clsImprimirNota
    Public oImpCompP As clsImprimirComprobanteP.clsImprimirComprobanteP

    Public CerrarPorEscape As Boolean = False
End Module

''' <summary>Paso de la captura de un renglón, el valor que guarda txtProcesoDeCaptura.</summary>
Public Enum PorCaptura As Integer
    Producto = 0
    Cantidad = 2
    Precio = 3
End Enum

''' <summary>
''' Cómo arma ArmaEstructuraParaMostrarPrecioDeVenta los precios: Imprimir, el único precio del producto en su
''' moneda; Ver, todos los de la lista, para escoger uno en el combo.
''' </summary>
Public Enum PorFSerie As Integer
    Ver = 0
    Imprimir = 1
End Enum

''' <summary>Modo de operación del cotizador: Agregar es el automático, que registra el precio sin preguntarlo.</summary>
Public Enum Operacion As Integer
    Agregar = 0
End Enum

''' <summary>Columnas del grid de productos (dgvCaja) que se leen por su nombre.</summary>
Public Enum CProducto As Integer
    Cantidad = 4
    ImpRet_PU = 8
    ImpTra_PU = 9
    ImporteDescontado = 14
End Enum
