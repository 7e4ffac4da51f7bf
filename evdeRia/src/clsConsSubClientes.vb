''' <summary>
''' Reads SubClientes lists through three stored procedures: two take no arguments and differ only
''' in the procedure they call, and one filters by Cliente. Each method stores BdD and Srvr in
''' BaseDeDatos and Server, prepares the connection and command, and opens the connection only after
''' the command is built. It returns a reader whose CloseConnection behavior closes the connection
''' when the caller closes it.
''' </summary>
Public Class clsConsSubClientes

	Public Function ConsultaSubClientesPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

		Dim mydatareader As SqlClient.SqlDataReader
		Dim myConnection As New SqlClient.SqlConnection
		Dim myCommand As New SqlClient.SqlCommand
		myConnection = Nothing
		myCommand = Nothing

		BaseDeDatos = BdD
		Server = Srvr

		PrepararConexion(myConnection)
		PrepararComandoPA(myConnection, myCommand, "sp_SubClientesPorNumero")

		AbrirConexion(myConnection)
		' A returned reader that is never closed keeps its connection open.
		mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaSubClientesPorNumero = mydatareader

    End Function

    Public Function ConsultaSubClientesPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_SubClientesPorNombre")

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaSubClientesPorNombre = mydatareader

    End Function

    ''' <summary>
    ''' Cliente is an Integer, so it always fits the SQL Int parameter; for example, Cliente = 25 is
    ''' sent unchanged to sp_SubClientesPorCliente.
    ''' </summary>
    Public Function ConsultaSubClientesPorCliente(ByVal BdD As String, ByVal Srvr As String, ByVal Cliente As Integer) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_SubClientesPorCliente")

        'Parametros del SP
        myCommand.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaSubClientesPorCliente = mydatareader

    End Function

End Class
