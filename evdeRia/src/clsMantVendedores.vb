Public Class clsMantVendedores
    ''' <summary>
    ''' Lista de vendedores con sus columnas Vendedor y Nombre, para llenar combos.
    ''' </summary>
    Public Function ConsultaVendedores(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_VendedoresPorNombre")
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Un vendedor con su Nombre y su "Porcentaje de comision" (clsVentas, al teclear el vendedor de una venta o
    ''' cotización); sin renglón cuando no existe.
    ''' </summary>
    Public Function ConsultaDatosVendedor(ByVal BdD As String, ByVal Srvr As String, ByVal Vendedor As Integer) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_DatosVendedor")
        cmd.Parameters.Add("@Vendedor", SqlDbType.Int).Value = Vendedor
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
