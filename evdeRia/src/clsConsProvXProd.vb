''' <summary>
''' Looks up supplier–product relations as SqlDataReaders. Two methods run whole-list procedures
''' without parameters, and two filter by a single supplier or a single product. Each method stores
''' BdD and Srvr in the shared BaseDeDatos and Server, prepares the connection and command, opens
''' the connection last and executes with CommandBehavior.CloseConnection, so the caller closes the
''' connection by closing the returned reader.
''' </summary>
Public Class clsConsProvXProd
    ''' <summary>
    ''' No parameters are added, so the rows depend only on sp_ProveedoresPorProducto itself.
    ''' </summary>
    Public Function ConsultaProvXProd(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand

        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)

        PrepararComandoPA(myConnection, myCommand, "sp_ProveedoresPorProducto")

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaProvXProd = mydatareader
    End Function

    Public Function ConsultaProdXProv(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand

        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)

        PrepararComandoPA(myConnection, myCommand, "sp_ProductosPorProveedor")

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaProdXProv = mydatareader
    End Function

    ''' <summary>
    ''' Proveedor is a Long sent as SQL Int, so it must stay within 2,147,483,647.
    ''' </summary>
    Public Function ConsProductosDeUnProveedor(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Long) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ProductosPertenecientesAUnProveedor")

        'Parametros del SP
        myCommand.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsProductosDeUnProveedor = mydatareader

    End Function

    ''' <summary>
    ''' Producto is sent as NVarChar of 50, so a longer code reaches
    ''' sp_ProveedoresQueSurtenUnMismoProducto cut to 50 characters.
    ''' </summary>
    Public Function ConsProveedoresDeUnProducto(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ProveedoresQueSurtenUnMismoProducto")

        'Parametros del SP
        myCommand.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsProveedoresDeUnProducto = mydatareader

    End Function

End Class
