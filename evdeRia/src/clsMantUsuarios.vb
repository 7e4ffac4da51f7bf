''' <summary>
''' Runs the user-maintenance stored procedures. Each function takes the database and server names
''' plus the procedure's arguments, stores the names in BaseDeDatos and Server, and builds the
''' connection and command through PrepararConexion and PrepararComandoPA. It then binds typed
''' parameters, opens the connection and returns an open SqlDataReader. The order matters: names,
''' preparation, parameters, AbrirConexion, then ExecuteReader, because a reader only runs on an
''' open connection. Every reader uses CommandBehavior.CloseConnection, so closing it is what
''' releases the connection, and a caller that drops it leaves the connection open.
''' </summary>
Public Class clsMantUsuarios

    Public Function DatosUsuario(ByVal BdD As String, ByVal Srvr As String, ByVal UsuarioAConsultar As Integer) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        ' The New instances are discarded, and PrepararConexion and PrepararComandoPA must assign
        ' these variables, because every later line that touches Comando_Sql depends on them.
        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_DatosUsuario")

        'parametros del sp_DatosUsuario()
        Comando_Sql.Parameters.Add("@Usuario", SqlDbType.Int).Value = UsuarioAConsultar

        AbrirConexion(Conexion_a_BD)
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        DatosUsuario = dr
    End Function

    ''' <summary>
    ''' No user id is passed, so the new user's key is not chosen here; any value sp_GrabarUsuario
    ''' selects back reaches the caller through the reader.
    ''' </summary>
    Public Function GrabarUsuario(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Integer, ByVal Perfil As String,
                                  ByVal Nombre As String, ByVal Ubicacion As String) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_GrabarUsuario")

        'parametros del sp_GrabarUsuario()
        Comando_Sql.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo
        ' Char parameters are fixed length, so a 5-character Perfil is held by the server as 15
        ' characters padded with spaces. A longer value is cut to the size, so Nombre and
        ' Ubicacion keep at most 100 characters.
        Comando_Sql.Parameters.Add("@Perfil", SqlDbType.Char, 15).Value = Perfil
        Comando_Sql.Parameters.Add("@Nombre", SqlDbType.Char, 100).Value = Nombre
        Comando_Sql.Parameters.Add("@Ubicacion", SqlDbType.Char, 100).Value = Ubicacion

        AbrirConexion(Conexion_a_BD)
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarUsuario = dr
    End Function

    Public Function RegrabarUsuario(ByVal BdD As String, ByVal Srvr As String, ByVal UsuarioARegrabar As Integer,
                                    ByVal Grupo As Integer, ByVal Perfil As String, ByVal Nombre As String,
                                    ByVal Ubicacion As String) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_RegrabarUsuario")

        'parametros del sp_RegrabarUsuario()
        Comando_Sql.Parameters.Add("@Usuario", SqlDbType.Int).Value = UsuarioARegrabar
        Comando_Sql.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo
        Comando_Sql.Parameters.Add("@Perfil", SqlDbType.Char, 15).Value = Perfil
        Comando_Sql.Parameters.Add("@Nombre", SqlDbType.Char, 100).Value = Nombre
        Comando_Sql.Parameters.Add("@Ubicacion", SqlDbType.Char, 100).Value = Ubicacion

        AbrirConexion(Conexion_a_BD)
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarUsuario = dr
    End Function

    Public Function BorrarUsuario(ByVal BdD As String, ByVal Srvr As String, ByVal UsuarioARegrabar As Integer, ByVal Grupo As Integer) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_BorrarUsuario")

        'parametros del sp_BorrarUsuario()
        Comando_Sql.Parameters.Add("@Usuario", SqlDbType.Int).Value = UsuarioARegrabar
        Comando_Sql.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo

        AbrirConexion(Conexion_a_BD)
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        BorrarUsuario = dr
    End Function

    Public Function BorrarUsuariosDeUnGrupo(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Integer) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_BorrarUsuariosDeUnGrupo")

        'parametros del sp_BorrarUsuariosDeUnGrupo()
        Comando_Sql.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo

        AbrirConexion(Conexion_a_BD)
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        BorrarUsuariosDeUnGrupo = dr
    End Function

    Public Function ResetearContraseña(ByVal BdD As String, ByVal Srvr As String, ByVal UsuarioARegrabar As Integer, ByVal Grupo As Integer) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_ResetearPassword")

        'parametros del sp_ResetearPassword
        Comando_Sql.Parameters.Add("@Usuario", SqlDbType.Int).Value = UsuarioARegrabar
        Comando_Sql.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo

        AbrirConexion(Conexion_a_BD)
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        ResetearContraseña = dr

    End Function

    ''' <summary>
    ''' Unlike ResetearContraseña, the caller supplies the value, and it reaches
    ''' sp_AsignarNuevaPassword unchanged by this method.
    ''' </summary>
    Public Function AsignarNuevaContraseña(ByVal BdD As String, ByVal Srvr As String, ByVal UsuarioARegrabar As Integer,
                                           ByVal Grupo As Integer, Password As String) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_AsignarNuevaPassword")

        'parametros del sp_AsignarNuevaPassword
        Comando_Sql.Parameters.Add("@Usuario", SqlDbType.Int).Value = UsuarioARegrabar
        Comando_Sql.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo
        ' NVarChar keeps Unicode characters, and with size 4000 a longer text is cut to its first
        ' 4000 characters when sent.
        Comando_Sql.Parameters.Add("@Password", SqlDbType.NVarChar, 4000).Value = Password

        AbrirConexion(Conexion_a_BD)
        ' The caller must close this reader, which also closes the connection opened on the line
        ' above.
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        AsignarNuevaContraseña = dr

    End Function

End Class
