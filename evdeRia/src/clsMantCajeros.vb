''' <summary>
''' Wraps six stored procedures: listing users by Grupo and Usuario, listing users assigned to or
''' available for a Caja in an Almacen, and assigning, unassigning or checking one Grupo/Usuario
''' pair on that Caja. Every method runs the same steps: store the database and server names in
''' BaseDeDatos and Server, prepare a connection and a stored-procedure command, add integer
''' parameters, open the connection, then execute. Each returns an open SqlDataReader created with
''' CommandBehavior.CloseConnection, so the connection stays open until the caller closes or
''' disposes the reader. Because all methods write the same BaseDeDatos and Server, each call
''' replaces the values left by the previous one.
''' </summary>
Public Class clsMantCajeros
    Public Function UsuariosPorGrupoYUsuario(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Integer, ByVal Usuario As Integer) As SqlClient.SqlDataReader
        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand
        ' Both locals are cleared right after creation. The later lines therefore depend on
        ' PrepararConexion and PrepararComandoPA leaving a usable connection and command in them;
        ' otherwise Comando.Parameters would throw a NullReferenceException.
        Conexion = Nothing
        Comando = Nothing
        ' These two are assigned before PrepararConexion is called. They are not locals, so they
        ' keep these values after the method returns.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_UsuariosPorGrupoYUsuario")
        ' Parameter names must match those declared by the stored procedure. SqlDbType.Int matches
        ' the Integer arguments, so no conversion happens here.
        Comando.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo
        Comando.Parameters.Add("@Usuario", SqlDbType.Int).Value = Usuario
        AbrirConexion(Conexion)
        ' No handler surrounds the open and execute steps, so any failure reaches the caller. On
        ' success, closing the reader also closes the connection.
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function UsuariosAsignadosAUnaCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer) As SqlClient.SqlDataReader
        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_UsuariosAsignadosAUnaCaja")
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function UsuariosParaAsignarAUnaCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer) As SqlClient.SqlDataReader
        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_UsuariosParaAsignarAUnaCaja")
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function AsignarCajeroACaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Grupo As Integer, ByVal Usuario As Integer) As SqlClient.SqlDataReader
        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        ' The call changes data but still returns a reader. The caller must close it even when it
        ' reads no rows, or the connection stays open.
        PrepararComandoPA(Conexion, Comando, "sp_AsignarCajeroACaja")
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo
        Comando.Parameters.Add("@Usuario", SqlDbType.Int).Value = Usuario
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function DesasignarCajeroDeCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Grupo As Integer, ByVal Usuario As Integer) As SqlClient.SqlDataReader
        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_DesasignarCajeroDeCaja")
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo
        Comando.Parameters.Add("@Usuario", SqlDbType.Int).Value = Usuario
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function CajeroAsignadoAUnaCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Grupo As Integer, ByVal Usuario As Integer) As SqlClient.SqlDataReader
        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand
        Conexion = Nothing
        Comando = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        ' The procedure name has a Consulta prefix that the method name lacks. The four values
        ' together identify the single pairing being checked.
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaCajeroAsignadoAUnaCaja")
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo
        Comando.Parameters.Add("@Usuario", SqlDbType.Int).Value = Usuario
        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
