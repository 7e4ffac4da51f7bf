''' <summary>
''' Each method runs one stored procedure and returns its SqlDataReader still open. The caller reads
''' and closes it. ExecuteReader gets CommandBehavior.CloseConnection, so closing the reader also
''' closes the connection opened here.
''' </summary>
Public Class clsMantUnidadesDeMedida

    Public Function ConsultaDatosUnidadDeMedida(ByVal BdD As String, ByVal Srvr As String,
                                             ByVal UnidadDeMedida As Integer) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        ' Both New objects are discarded here, so these variables only hold a connection and a
        ' command once PrepararConexion and PrepararComandoPA fill them, and the Parameters.Add
        ' below relies on that.
        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        ' BaseDeDatos and Server are not locals, so these values are set before PrepararConexion
        ' runs and stay set after this call returns.
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_DatosUnidadDeMedida")

        'parametros del sp_DatosUnidadDeMedida()
        Comando_Sql.Parameters.Add("@UnidadDeMedida", SqlDbType.Int).Value = UnidadDeMedida

        ' ExecuteReader needs an open connection, so this call must come first; if the procedure
        ' raises an error, the exception reaches the caller and no reader is returned.
        AbrirConexion(Conexion_a_BD)
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosUnidadDeMedida = dr
    End Function

    ''' <summary>
    ''' Runs sp_GrabarUnidadDeMedida; anything the procedure selects back comes through the returned
    ''' reader, which the caller must close to release the connection.
    ''' </summary>
    Public Function GrabarDatosUnidadDeMedida(ByVal BdD As String, ByVal Srvr As String,
                                           ByVal Descripcion As String, ByVal UsuarioAGrabar As String,
                                           ByVal FechaDeActualizacion As String) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader


        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_GrabarUnidadDeMedida")

        'parametros del sp_GrabarUnidadDeMedida()
        Comando_Sql.Parameters.Add("@Descripcion", SqlDbType.VarChar, 60).Value = Descripcion
        ' Like @Descripcion's 60, these sizes cap the text sent, so a 20-character user arrives as
        ' its first 15 characters.
        Comando_Sql.Parameters.Add("@Usuario", SqlDbType.VarChar, 15).Value = UsuarioAGrabar
        ' The date travels as text of at most 10 characters in whatever format the caller built,
        ' with no conversion here.
        Comando_Sql.Parameters.Add("@FechaDeActualizacion", SqlDbType.VarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(Conexion_a_BD)
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        GrabarDatosUnidadDeMedida = dr

    End Function

    Public Function RegrabarDatosUnidadDeMedida(ByVal BdD As String, ByVal Srvr As String, ByVal UnidadDeMedida As Integer,
                                           ByVal Descripcion As String, ByVal UsuarioAGrabar As String,
                                           ByVal FechaDeActualizacion As String) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader


        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_RegrabarUnidadDeMedida")

        'parametros del sp_RegrabarUnidadDeMedida()
        Comando_Sql.Parameters.Add("@UnidadDeMedida", SqlDbType.Int).Value = UnidadDeMedida
        Comando_Sql.Parameters.Add("@Descripcion", SqlDbType.VarChar, 60).Value = Descripcion
        Comando_Sql.Parameters.Add("@Usuario", SqlDbType.VarChar, 15).Value = UsuarioAGrabar
        Comando_Sql.Parameters.Add("@FechaDeActualizacion", SqlDbType.VarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(Conexion_a_BD)
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        RegrabarDatosUnidadDeMedida = dr

    End Function

    ''' <summary>
    ''' Only the id goes to sp_BorrarUnidadDeMedida, and the returned reader keeps the connection
    ''' open until the caller closes it, even when it has no rows.
    ''' </summary>
    Public Function BorrarDatosUnidadDeMedida(ByVal BdD As String, ByVal Srvr As String, ByVal UnidadDeMedida As Integer) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_BorrarUnidadDeMedida")

        'parametros del sp_BorrarUnidadDeMedida()
        Comando_Sql.Parameters.Add("@UnidadDeMedida", SqlDbType.Int).Value = UnidadDeMedida

        AbrirConexion(Conexion_a_BD)
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        BorrarDatosUnidadDeMedida = dr
    End Function

End Class
