''' <summary>
''' Lo que comparten el control de productos y sus diálogos: el servidor y la base de datos del control, la
''' clase de datos de productos, si el último diálogo de búsqueda se cerró con Escape y el producto del que
''' se copia al duplicar.
''' </summary>
Module mdlDefinicionesGlobales
    Public pBaseDeDatos As String = ""
    Public pServidor As String = ""
    Public oMantProductos As New evdeRia.clsMantProductos
    Public CerrarPorEscape As Boolean = False
    Public gNumeroDeProductoAnterior As String = ""
End Module
