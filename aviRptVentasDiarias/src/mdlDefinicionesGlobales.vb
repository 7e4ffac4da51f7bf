''' <summary>
''' Lo que guardan las propiedades de ucRptVentasDiarias: la conexión y el almacén y la caja del usuario.
''' </summary>
Module mdlDefinicionesGlobales

    ' Variables de conexion.
    Public pBaseDeDatos = Nothing
    Public pServidor = Nothing

    ' Variables generales de acceso de los usuarios.
    Public pAlmacen As Integer = 0
    Public pCaja As Integer = 0
    Public pNombreDeUsuario = Nothing

End Module
