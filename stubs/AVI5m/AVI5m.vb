' Working stand-in for the AVI5m web service (proxies TWSsyralor.AVI5m and WSsyralor.AVI5m): it reads the product from the given database.
Namespace TWSsyralor

    ''' <summary>
    ''' El servicio AVI5m del servidor local: entrega en un DataSet los datos de un producto de la base BdD del
    ''' servidor Srvr, que lee con el usuario de SQL de los ajustes del programa (UsuarioSQL, PasswordSQL). Usuario
    ''' y Password son la firma en el servicio, que aquí no se pide.
    ''' </summary>
    Public Class AVI5m

        ''' <summary>
        ''' Tablas Productos (el producto con su existencia en el almacén), Series (sus números de serie) y Kit
        ''' (los productos que lo integran en el almacén); sin filas cuando el producto no existe.
        ''' </summary>
        Public Function DSDatosProducto(Usuario As String, Password As String, BdD As String, Srvr As String,
                                        Producto As String, Almacen As Integer) As DataSet
            Dim Ajustes = Configuration.ConfigurationManager.AppSettings
            Dim ds As New DataSet
            Using cnn As New SqlClient.SqlConnection("Data Source=" & Srvr & ";Initial Catalog=" & BdD &
                                                     ";User ID=" & Ajustes("UsuarioSQL") & ";Password=" & Ajustes("PasswordSQL"))
                For Each Consulta In {"sp_DatosProducto:Productos", "sp_ObtenerNumerosDeSeriePorProducto:Series", "sp_ConsultaProductosDeKit:Kit"}
                    Dim cmd As New SqlClient.SqlCommand(Consulta.Split(":"c)(0), cnn) With {.CommandType = CommandType.StoredProcedure}
                    cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
                    If Consulta.Split(":"c)(1) <> "Series" Then cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
                    Dim da As New SqlClient.SqlDataAdapter(cmd)
                    da.Fill(ds, Consulta.Split(":"c)(1))
                Next
            End Using
            Return ds
        End Function
    End Class
End Namespace

Namespace WSsyralor

    ''' <summary>El mismo servicio AVI5m, en el servidor remoto; aquí lee igual que el local.</summary>
    Public Class AVI5m
        Inherits TWSsyralor.AVI5m
    End Class
End Namespace
