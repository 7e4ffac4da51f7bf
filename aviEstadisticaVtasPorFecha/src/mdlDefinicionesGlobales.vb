''' <summary>
''' Si la última búsqueda de productos (frmBuscarProducto) se cerró con Escape; btnBuscar_Click la lee y la limpia.
''' </summary>
Module mdlDefinicionesGlobales
    Public CerrarPorEscape As Boolean = False
End Module
