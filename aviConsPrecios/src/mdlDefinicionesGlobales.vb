''' <summary>
''' Lo que guardan las propiedades de ucConsPrecios (la conexión, el almacén y la firma en el servicio AVI5m), si la
''' última búsqueda de productos se cerró con Escape, y las clases de datos y de utilerías que el control usa.
''' </summary>
Module mdlDefinicionesGlobales

    ' Variables de conexion.
    Public pBaseDeDatos As String = ""
    Public pServidor As String = ""

    ' Variables generales de acceso de los usuarios.
    Public pAlmacen As Integer = 0
    Public pNombreDeUsuario As String = ""

    ' Firma en el servicio AVI5m y cuál de sus dos direcciones se usa.
    Public pUsuario As String = ""
    Public pPassword As String = ""
    Public pWSLocal As Boolean = False

    Public CerrarPorEscape As Boolean = False

    Public oMantProductos As New evdeRia.clsMantProductos
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales

End Module
