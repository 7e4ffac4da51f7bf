''' <summary>
''' Both size lists take no parameters and return an open reader, which the caller must read and
''' close.
''' </summary>
Public Class clsConsTallas

	Public Function ConsultaTallasPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

		Dim mydatareader As SqlClient.SqlDataReader
		Dim myConnection As New SqlClient.SqlConnection
		Dim myCommand As New SqlClient.SqlCommand
		' Both are now Nothing, so the calls below work only if PrepararConexion and
		' PrepararComandoPA assign them through their arguments.
		myConnection = Nothing
		myCommand = Nothing

		' BaseDeDatos and Server are not declared in this class, so these values remain set after
		' the method returns.
		BaseDeDatos = BdD
		Server = Srvr

		PrepararConexion(myConnection)
		PrepararComandoPA(myConnection, myCommand, "sp_TallasPorNumero")

		AbrirConexion(myConnection)
		' With CloseConnection the connection stays open until the caller closes the reader.
		mydatareader = myCommand.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
		ConsultaTallasPorNumero = mydatareader

	End Function
	''' <summary>
	''' Identical to ConsultaTallasPorNumero except for the procedure, sp_TallasPorNombre.
	''' </summary>
	Public Function ConsultaTallasPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

		Dim mydatareader As SqlClient.SqlDataReader
		Dim myConnection As New SqlClient.SqlConnection
		Dim myCommand As New SqlClient.SqlCommand
		myConnection = Nothing
		myCommand = Nothing

		BaseDeDatos = BdD
		Server = Srvr

		PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_TallasPorNombre")

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
        ConsultaTallasPorNombre = mydatareader

    End Function

End Class
