''' <summary>
''' Runs three stored procedures on the authorizations of a group. Each call builds its own
''' connection and command for the database and server passed in, and returns the open reader. BdD
''' and Srvr are copied into BaseDeDatos and Server before PrepararConexion, and those values stay
''' set after the call returns. The caller must close the returned reader, which also closes the
''' connection because CommandBehavior.CloseConnection is passed.
''' </summary>
Public Class clsMantAutorizaciones

    Public Function ConsultaDatosColores(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Integer, ByVal Opcion As Integer, ByVal Autorizado As Integer) As SqlClient.SqlDataReader
        Dim CN As New SqlClient.SqlConnection
        Dim CMD As New SqlClient.SqlCommand
        CN = Nothing : CMD = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(CN)
        ' The procedure run here is sp_GrabarAutorizaciones, and the three integers below are its
        ' only inputs.
        PrepararComandoPA(CN, CMD, "sp_GrabarAutorizaciones")

        CMD.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo
        CMD.Parameters.Add("@Opcion", SqlDbType.Int).Value = Opcion
        CMD.Parameters.Add("@Autorizado", SqlDbType.Int).Value = Autorizado
        ' The connection is opened only after every parameter is bound, so a failure while binding
        ' never leaves an open connection behind.
        AbrirConexion(CN)
        Return CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function RegrabarAutorizaciones(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Integer, ByVal Opcion As Integer, ByVal Autorizado As Integer) As SqlClient.SqlDataReader
        Dim CN As New SqlClient.SqlConnection
        Dim CMD As New SqlClient.SqlCommand
        CN = Nothing : CMD = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(CN)
        PrepararComandoPA(CN, CMD, "sp_RegrabarAutorizaciones")

        CMD.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo
        CMD.Parameters.Add("@Opcion", SqlDbType.Int).Value = Opcion
        CMD.Parameters.Add("@Autorizado", SqlDbType.Int).Value = Autorizado
        AbrirConexion(CN)
        Return CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function BorrarAutorizaciones(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Integer) As SqlClient.SqlDataReader
        Dim CN As New SqlClient.SqlConnection
        Dim CMD As New SqlClient.SqlCommand
        CN = Nothing : CMD = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(CN)
        PrepararComandoPA(CN, CMD, "sp_BorrarAutorizaciones")

        ' Only the group is sent, so no option or authorization value narrows this call.
        CMD.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo
        AbrirConexion(CN)
        Return CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
