''' <summary>
''' Lo que guardan las propiedades de ucRptDeCompras: la conexión y el almacén del usuario.
''' </summary>
Module mdlDefinicionesGlobales

    ' Variables de conexion.
    Public pBaseDeDatos = Nothing
    Public pServidor = Nothing

    ' Variables generales de acceso de los usuarios.
    Public pAlmacen As Integer = 0

End Module
