''' <summary>
''' Returns supplier lists from sp_ProveedoresPorNumero and sp_ProveedoresPorNombre as
''' SqlDataReaders. Each connection closes when the caller closes its reader.
''' </summary>
Public Class clsConsProveedores

	Public Function ConsultaProveedoresPorNumero(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer) As SqlClient.SqlDataReader

		Dim mydatareader As SqlClient.SqlDataReader
		Dim myConnection As New SqlClient.SqlConnection
		Dim myCommand As New SqlClient.SqlCommand
		myConnection = Nothing
		myCommand = Nothing

		BaseDeDatos = BdD
		Server = Srvr

		PrepararConexion(myConnection)
		PrepararComandoPA(myConnection, myCommand, "sp_ProveedoresPorNumero")

		' The connection opens only once the command is ready, and the reader is returned still
		' open. Closing that reader releases the connection.
		AbrirConexion(myConnection)
		mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
		ConsultaProveedoresPorNumero = mydatareader

	End Function
	Public Function ConsultaProveedoresPorNombre(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer) As SqlClient.SqlDataReader

		Dim mydatareader As SqlClient.SqlDataReader
		Dim myConnection As New SqlClient.SqlConnection
		Dim myCommand As New SqlClient.SqlCommand
		myConnection = Nothing
		myCommand = Nothing

		BaseDeDatos = BdD
		Server = Srvr

		PrepararConexion(myConnection)
		PrepararComandoPA(myConnection, myCommand, "sp_ProveedoresPorNombre")

		AbrirConexion(myConnection)
		mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
		ConsultaProveedoresPorNombre = mydatareader

	End Function

End Class
