''' <summary>
''' Lo que guardan las propiedades de ucCancTickets (la conexión, el almacén, el usuario y el ancho del ticket) y las
''' banderas del almacén que LlenarCombos lee.
''' </summary>
Module mdlDefinicionesGlobales

    ' Variables de conexion.
    Public pBaseDeDatos As String = ""
    Public pServidor As String = ""

    ' Variables generales de acceso de los usuarios.
    Public pAlmacen As Integer = 0
    Public pNombreDeUsuario As String = ""

    ' Ancho del ticket: 58 o 80 mm.
    Public pTicket58 As Boolean = False
    Public pTicket80 As Boolean = False

    Public MostrarACO As Boolean = False
    Public ManejarSistemaDePuntos As Boolean = False

End Module
