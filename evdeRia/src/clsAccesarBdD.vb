''' <summary>
''' Ejecuta el texto SQL que arma quien llama (consultas o borrados) y regresa el lector abierto.
''' </summary>
Public Class clsAccesarBdD
    Public Function ConsultaGenericaDeInformacion(ByVal BdD As String, ByVal Srvr As String, ByVal Instruccion As String) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        cmd.Connection = cnn
        cmd.CommandType = CommandType.Text
        cmd.CommandText = Instruccion
        AbrirConexion(cnn)
        Dim rs As SqlClient.SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' Una instrucción que no regresa registros (un borrado) suelta su conexión de inmediato.
        If rs.FieldCount = 0 Then rs.Close()
        Return rs
    End Function
End Class
