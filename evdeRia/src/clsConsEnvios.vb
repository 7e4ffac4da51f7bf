Imports evdeRia.mdlDefinicionesGlobales
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Transfer lookups by destination warehouse or by supplying warehouse. The methods in each pair
''' differ only in the procedure they call, and every method returns an open SqlDataReader for the
''' caller to close.
''' </summary>
Public Class clsConsEnvios

    ''' <summary>
    ''' AlmacenDestino is a Long but is sent as a SQL int, so it must lie within the Int32 range.
    ''' </summary>
    Function ConsultaEnviosPorAlmacenDestinoAlfabetico(ByVal BdD As String,
                                                       ByVal Srvr As String,
                                                       ByVal AlmacenDestino As Long) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' cn and cmd are Nothing from here on, so ExecuteReader relies on PrepararComandoPA
        ' storing a command in cmd.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos 
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_EnviosPorAlmacenDestinoAlfabetico")

        '      Definir los parámetros del procedimiento almacenado
        cmd.Parameters.Add("@AlmacenDestino", SqlDbType.Int).Value = AlmacenDestino

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        '      Extraer un conjunto de registros 
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Function ConsultaEnviosPorAlmacenDestinoNumerico(ByVal BdD As String,
                                                     ByVal Srvr As String,
                                                     ByVal AlmacenDestino As Long) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos 
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_EnviosPorAlmacenDestinoNumerico")

        '      Definir los parámetros del procedimiento almacenado
        cmd.Parameters.Add("@AlmacenDestino", SqlDbType.Int).Value = AlmacenDestino

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        '      Extraer un conjunto de registros 
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' AlmacenProveedor is a Long sent as a SQL int, so values outside the Int32 range cannot be
    ''' passed.
    ''' </summary>
    Function ConsultaEnviosPorAlmacenProveedorAlfabetico(ByVal BdD As String,
                                                         ByVal Srvr As String,
                                                         ByVal AlmacenProveedor As Long) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' BaseDeDatos and Server are shared. They are overwritten here and must be set before
        ' PrepararConexion.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos 
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_EnviosPorAlmacenProveedorAlfabetico")

        '      Definir los parámetros del procedimiento almacenado
        cmd.Parameters.Add("@AlmacenProveedor", SqlDbType.Int).Value = AlmacenProveedor

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        '      Extraer un conjunto de registros 
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Function ConsultaEnviosPorAlmacenProveedorNumerico(ByVal BdD As String,
                                                       ByVal Srvr As String,
                                                       ByVal AlmacenProveedor As Long) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos 
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_EnviosPorAlmacenProveedorNumerico")

        '      Definir los parámetros del procedimiento almacenado
        cmd.Parameters.Add("@AlmacenProveedor", SqlDbType.Int).Value = AlmacenProveedor

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        '      Extraer un conjunto de registros 
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
