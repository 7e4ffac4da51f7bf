' Working stand-in for the AVI5m web service (proxies TWSsyralor.AVI5m and WSsyralor.AVI5m): it reads the product, and what selling it needs, from the given database.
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

        ''' <summary>
        ''' Lo que la venta de un producto a un cliente necesita (clsVentas.ucCotizador): tablas Producto (buscado por su
        ''' código) y ProductoXCDB (por su código de barras), LDP (sus precios en todas las listas), LDPXPL (su precio
        ''' en la lista asignada al cliente), TDM (el valor de venta de su moneda), Impuestos (los de cada lista) y
        ''' Series; sin filas cuando el producto no existe.
        ''' </summary>
        Public Function DSDatosProductoVenta(Usuario As String, Password As String, BdD As String, Srvr As String,
                                             Producto As String, Almacen As Integer, Cliente As Integer) As DataSet
            Dim Ajustes = Configuration.ConfigurationManager.AppSettings
            Dim ds As New DataSet
            Using cnn As New SqlClient.SqlConnection("Data Source=" & Srvr & ";Initial Catalog=" & BdD &
                                                     ";User ID=" & Ajustes("UsuarioSQL") & ";Password=" & Ajustes("PasswordSQL"))
                Dim Llenar = Sub(Procedimiento As String, Tabla As String, Parametros As Object())
                                 Dim cmd As New SqlClient.SqlCommand(Procedimiento, cnn) With {.CommandType = CommandType.StoredProcedure}
                                 For i As Integer = 0 To Parametros.Length - 1 Step 2
                                     cmd.Parameters.AddWithValue(Parametros(i), Parametros(i + 1))
                                 Next
                                 Call New SqlClient.SqlDataAdapter(cmd).Fill(ds, Tabla)
                             End Sub
                Llenar("sp_DatosProductoVenta", "Producto", {"@Producto", Producto, "@PorCodigoDeBarras", False})
                Llenar("sp_DatosProductoVenta", "ProductoXCDB", {"@Producto", Producto, "@PorCodigoDeBarras", True})
                ' El código de barras lleva al código del producto, con el que se leen sus precios, impuestos y series.
                For Each Tabla In {"Producto", "ProductoXCDB"}
                    If ds.Tables(Tabla).Rows.Count > 0 Then Producto = ds.Tables(Tabla).Rows(0)("Producto") : Exit For
                Next
                Dim Moneda As Object = "MXN"
                If ds.Tables("Producto").Rows.Count > 0 Then Moneda = ds.Tables("Producto").Rows(0)("Moneda")
                If ds.Tables("ProductoXCDB").Rows.Count > 0 Then Moneda = ds.Tables("ProductoXCDB").Rows(0)("Moneda")
                Llenar("sp_PreciosDelProductoParaVenta", "LDP", {"@Producto", Producto, "@Cliente", DBNull.Value})
                Llenar("sp_PreciosDelProductoParaVenta", "LDPXPL", {"@Producto", Producto, "@Cliente", Cliente})
                Llenar("sp_DatosTipoDeMonedaPorClave", "TDM", {"@Clave", Moneda})
                Llenar("sp_ConsultaImpuestosPorProducto", "Impuestos", {"@Producto", Producto})
                Llenar("sp_ObtenerNumerosDeSeriePorProducto", "Series", {"@Producto", Producto})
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
