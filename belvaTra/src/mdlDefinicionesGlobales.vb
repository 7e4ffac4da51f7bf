''' <summary>
''' Lo que guardan las propiedades de ucRptExistencias: la conexión, el almacén y el usuario.
''' </summary>
Module mdlDefinicionesGlobales

    ' Variables de conexion.
    Public pBaseDeDatos As String = ""
    Public pServidor As String = ""

    ' Variables generales de acceso de los usuarios.
    Public pAlmacen As Integer = 0
    Public pNombreDeUsuario As String = ""

End Module
