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
        Return cmd.ExecuteReader
    End Function
End Class
