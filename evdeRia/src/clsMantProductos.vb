' Wraps SQL Server stored procedures for product data: reading a product with its kit parts,
' serial numbers, taxes, price lists, client and currency rows, and saving or deleting products,
' kit parts, prices, costs, discounts, photos and web-site content. Each call first copies its
' database and server arguments into the shared BaseDeDatos and Server values, then gets a
' connection and command from PrepararConexion, PrepararComandoPA and AbrirConexion, or builds its
' own SqlConnection from the prepared connection string. Single-procedure calls return an open
' SqlDataReader tied to its connection, which the caller reads and closes. The DS methods fill
' several named tables into one DataSet through SqlDataAdapter, and the Registrar web methods read
' a Resultado column themselves and return a Boolean. Option Strict Off lets Object arguments go
' straight into typed parameters and lets the code compare reader items to strings late-bound.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports clsProcGenerales

''' <summary>
''' Holds no fields of its own: every function takes the database name and server name as its first
''' two arguments and writes them to the shared BaseDeDatos and Server before preparing a
''' connection, so calls do not depend on one another. Functions that return a SqlDataReader leave
''' it open with CommandBehavior.CloseConnection, so the caller must close each one or the
''' connection stays open; the DataSet and Boolean functions close their own connections before they
''' return.
''' </summary>
Public Class clsMantProductos

    ''' <summary>
    ''' Returns the rows of sp_DatosProducto for one product code as a live SqlDataReader. The
    ''' caller owns the reader and must close it; closing it also closes the connection this method
    ''' opens.
    ''' </summary>
    Public Function ConsultaDatosProducto(ByVal BdD As String, _
                                     ByVal Srvr As String, _
                                     ByVal Producto As String) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        ' Both locals are set to Nothing before they are handed to PrepararConexion and
        ' PrepararComandoPA, so the connection opened and the command executed below are whatever
        ' those two calls leave in objConn and objCmd. The same Nothing-then-prepare pattern
        ' repeats in every reader-returning function in this class.
        objConn = Nothing
        objCmd = Nothing
        ' In every function of this class BaseDeDatos and Server are assigned before
        ' PrepararConexion runs. Moving these two lines below the preparation would mean this call
        ' no longer sets the database and server before the connection is prepared.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        ' The procedure name is the only thing that changes between most of the reader functions.
        ' Parameters are added after this call, so they belong to the command that
        ' PrepararComandoPA leaves in objCmd.
        PrepararComandoPA(objConn, objCmd, "sp_DatosProducto")
        ' A string parameter declared with Size 50 passes at most 50 characters, so a longer
        ' product code reaches the procedure as its first 50 characters and never raises an error
        ' here.
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        ' The connection is opened only after the command is fully built, so an exception while
        ' adding parameters happens before any connection is open.
        AbrirConexion(objConn)
        ' ExecuteReader is called with CommandBehavior.CloseConnection, so closing the returned
        ' reader also closes objConn.
        ConsultaDatosProducto = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ConsultaDatosProductoXCDB(ByVal BdD As String, _
                                     ByVal Srvr As String, _
                                     ByVal Producto As String) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_DatosProductoXCDB")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(objConn)
        ConsultaDatosProductoXCDB = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Reads the kit components of one product for one warehouse; the warehouse goes first and the
    ''' product second, matching the order used when the same procedure is filled into the Kit table
    ''' by the DS functions.
    ''' </summary>
    Public Function ConsultaProductosDeKit(ByVal BdD As String, _
                                     ByVal Srvr As String, _
                                     ByVal Almacen As Long, _
                                     ByVal Producto As String) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_ConsultaProductosDeKit")
        ' Almacen arrives as Long but is declared Int here, so the value has to lie within the
        ' 32-bit range for the command to execute.
        objCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(objConn)
        ConsultaProductosDeKit = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function DatosProductoSinExistencia(ByVal BdD As String, _
                                               ByVal Srvr As String, _
                                               ByVal Producto As String) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_DatosProductoSinExistencia")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(objConn)
        DatosProductoSinExistencia = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Builds one DataSet for a product from three procedures run on one connection and one
    ''' command: Productos from sp_DatosProductoSinExistencia, Series from
    ''' sp_ObtenerNumerosDeSeriePorProducto and Kit from sp_ConsultaProductosDeKit. Unlike the
    ''' reader functions, the connection is opened and closed here, so the caller gets a
    ''' disconnected DataSet and has nothing to close.
    ''' </summary>
    Public Function DSDatosProducto(ByVal BdD As String, _
                               ByVal Srvr As String, _
                               ByVal Producto As String, _
                               ByVal Almacen As Integer) As DataSet

        Dim dsPrincipal As New DataSet
        ' objConn is kept only so PrepararConexion can fill it; the code then reads just its
        ' ConnectionString and never opens objConn itself.
        Dim objConn As New SqlConnection

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)

        ' A fresh SqlConnection is built from the prepared connection string. SqlDataAdapter.Fill
        ' opens a closed connection for each fill and closes it again afterwards, and the Using
        ' block disposes the connection even though the Return sits inside it.
        Using cn As New SqlConnection(objConn.ConnectionString)
            Dim da As New SqlDataAdapter
            Dim cmd As New SqlCommand

            cmd.Connection = cn
            cmd.CommandType = CommandType.StoredProcedure
            ' Sixty seconds per procedure; without this line SqlCommand would wait its default of
            ' 30 seconds.
            cmd.CommandTimeout = 60

            cmd.CommandText = "sp_DatosProductoSinExistencia"
            ' The parameters collection is never cleared below, so each later procedure on this
            ' command receives every parameter added before it.
            cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
            da.SelectCommand = cmd
            ' Fill names the table Productos; if a procedure returned more than one result set,
            ' the extra sets would be added as Productos1, Productos2 and so on.
            da.Fill(dsPrincipal, "Productos")

            ' Only CommandText changes, so the serial-number procedure runs with the same
            ' @Producto value as the first one.
            cmd.CommandText = "sp_ObtenerNumerosDeSeriePorProducto"
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Series")

            cmd.CommandText = "sp_ConsultaProductosDeKit"
            ' @Almacen is added only now, so the first two procedures receive just @Producto and
            ' the kit procedure receives both. Adding it earlier would pass @Almacen to procedures
            ' that were called without it until now.
            cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Kit")

            Return dsPrincipal
        End Using
    End Function

    ''' <summary>
    ''' Gathers everything needed to sell one product to one client, in five separate connection
    ''' blocks: product rows, currency-by-barcode rows, serials, taxes and kit parts, then price
    ''' lists, the client, the price list assigned to that client and the currency record. The
    ''' fourth and fifth blocks read values out of tables filled earlier, so the blocks must run in
    ''' this order.
    ''' </summary>
    Public Function DSDatosProductoVenta(ByVal BdD As String, _
                               ByVal Srvr As String, _
                               ByVal Producto As String, _
                               ByVal Almacen As Integer, _
                               ByVal Cliente As Integer) As DataSet

        Dim dsPrincipal As New DataSet
        Dim objConn As New SqlConnection

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)

        ' The first block reuses one command for five procedures; @Producto is sent to all five
        ' and @Almacen is added only before the last one, as in DSDatosProducto.
        Using cn As New SqlConnection(objConn.ConnectionString)
            Dim da As New SqlDataAdapter
            Dim cmd As New SqlCommand

            cmd.Connection = cn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandTimeout = 60

            cmd.CommandText = "sp_DatosProducto"
            cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
            da.SelectCommand = cmd
            ' The Producto table filled here is read later to pick the currency sent to
            ' sp_DatosTipoDeMoneda.
            da.Fill(dsPrincipal, "Producto")

            cmd.CommandText = "sp_DatosProductoXCDB"
            da.SelectCommand = cmd
            ' ProductoXCDB is the currency source used when the Producto table comes back empty.
            da.Fill(dsPrincipal, "ProductoXCDB")

            cmd.CommandText = "sp_ObtenerNumerosDeSeriePorProducto"
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Series")

            cmd.CommandText = "sp_ConsultaImpuestosPorProducto"
            da.SelectCommand = cmd
            ' Taxes for the product are filled into the Impuestos table with the same @Producto
            ' parameter as the calls above.
            da.Fill(dsPrincipal, "Impuestos")

            cmd.CommandText = "sp_ConsultaProductosDeKit"
            cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Kit")
        End Using

        ' Each following block creates its own connection and command, so the parameters of one
        ' block never reach the procedures of another; for example @Todas goes only to the
        ' price-list procedure.
        Using cn As New SqlConnection(objConn.ConnectionString)
            Dim da As New SqlDataAdapter
            Dim cmd As New SqlCommand

            cmd.Connection = cn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandTimeout = 60

            cmd.CommandText = "sp_ConsultaListasDePreciosPorProducto "
            cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
            ' @Todas is always sent as False from this function.
            cmd.Parameters.Add("@Todas", SqlDbType.Bit).Value = False

            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "LDP")
        End Using

        Using cn As New SqlConnection(objConn.ConnectionString)
            Dim da As New SqlDataAdapter
            Dim cmd As New SqlCommand

            cmd.Connection = cn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandTimeout = 60

            ' The Cliente table filled here must exist before the next block runs, because that
            ' block reads its first row.
            cmd.CommandText = "sp_DatosCliente"
            cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Cliente")
        End Using

        Using cn As New SqlConnection(objConn.ConnectionString)
            Dim da As New SqlDataAdapter
            Dim cmd As New SqlCommand

            cmd.Connection = cn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandTimeout = 60

            ' Depends on the Cliente table from the block above; running this block before that
            ' one would make Tables("Cliente") return Nothing and the Rows access would fail.
            cmd.CommandText = "sp_ConsultaListasDePreciosPorProductoYLista"
            cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
            ' Worked cases: a client row whose Lista de precios asignada is 3 sends 3; a row where
            ' that column is DBNull sends 0; no client row at all also sends 0.
            If dsPrincipal.Tables("Cliente").Rows.Count > 0 Then
                ' IIf evaluates both branches before choosing one, which is harmless here because
                ' the row exists inside this If; the chosen value reaches the Int parameter as
                ' Object under Option Strict Off.
                cmd.Parameters.Add("@ListaDePrecios", SqlDbType.Int).Value = IIf(IsDBNull(dsPrincipal.Tables("Cliente").Rows(0).Item("Lista de precios asignada")), 0, dsPrincipal.Tables("Cliente").Rows(0).Item("Lista de precios asignada"))
            Else
                cmd.Parameters.Add("@ListaDePrecios", SqlDbType.Int).Value = 0
            End If

            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "LDPXPL")
        End Using

        Using cn As New SqlConnection(objConn.ConnectionString)
            Dim da As New SqlDataAdapter
            Dim cmd As New SqlCommand

            cmd.Connection = cn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandTimeout = 60

            ' The currency comes from the first row of Producto when that table has rows,
            ' otherwise from the first row of ProductoXCDB, otherwise 0. For example, no Producto
            ' row and a ProductoXCDB row with Tipo de moneda 2 sends 2.
            cmd.CommandText = "sp_DatosTipoDeMoneda"
            If dsPrincipal.Tables("Producto").Rows.Count > 0 Then
                cmd.Parameters.Add("@TipoDeMoneda", SqlDbType.Int).Value = dsPrincipal.Tables("Producto").Rows(0).Item("Tipo de moneda")
            Else
                If dsPrincipal.Tables("ProductoXCDB").Rows.Count > 0 Then
                    cmd.Parameters.Add("@TipoDeMoneda", SqlDbType.Int).Value = dsPrincipal.Tables("ProductoXCDB").Rows(0).Item("Tipo de moneda")
                Else
                    cmd.Parameters.Add("@TipoDeMoneda", SqlDbType.Int).Value = 0
                End If
            End If

            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "TDM")
        End Using

        ' The returned DataSet holds the tables Producto, ProductoXCDB, Series, Impuestos, Kit,
        ' LDP, Cliente, LDPXPL and TDM, each empty when its procedure returned no rows.
        Return dsPrincipal

    End Function

    ''' <summary>
    ''' Runs spLeerProductoPorLista with the product code and a list number and returns its rows in
    ''' a DataSet table named Producto, on its own connection that is closed when the Using block
    ''' ends.
    ''' </summary>
    Public Function DSDatosProductoWeb(ByVal BdD As String, _
                           ByVal Srvr As String, _
                           ByVal Producto As String, _
                           ByVal Lista As Integer) As DataSet

        Dim dsPrincipal As New DataSet
        Dim objConn As New SqlConnection

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)

        Using cn As New SqlConnection(objConn.ConnectionString)
            Dim da As New SqlDataAdapter
            Dim cmd As New SqlCommand

            cmd.Connection = cn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandTimeout = 60

            cmd.CommandText = "spLeerProductoPorLista"
            cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
            cmd.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista

            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Producto")
        End Using

        Return dsPrincipal

    End Function

    ''' <summary>
    ''' Loads the general parameters and the lookup lists for presentations, units of measure,
    ''' brands, departments, colors, sizes, currency types and suppliers into nine tables of one
    ''' DataSet, all on one connection.
    ''' </summary>
    Public Function DSDatosGeneralesYCombosDeProductos(ByVal BdD As String, _
                               ByVal Srvr As String) As DataSet

        Dim dsPrincipal As New DataSet
        Dim objConn As New SqlConnection

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)

        Using cn As New SqlConnection(objConn.ConnectionString)
            Dim da As New SqlDataAdapter
            Dim cmd As New SqlCommand

            cmd.Connection = cn
            cmd.CommandType = CommandType.StoredProcedure
            ' No CommandTimeout is set in this function, so each of these procedures runs under
            ' the SqlCommand default of 30 seconds rather than the 60 used by the other DS
            ' functions.
            cmd.CommandText = "sp_ConsultaParametrosGenerales"
            ' None of these procedures takes parameters, so reusing one command only swaps
            ' CommandText and nothing carries over between calls.
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Parametros")

            cmd.CommandText = "sp_PresentacionesPorNombre"
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Presentaciones")

            cmd.CommandText = "sp_UnidadDeMedidaPorNombreSAT"
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "UdeM")

            cmd.CommandText = "sp_MarcasPorNombre"
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Marcas")

            cmd.CommandText = "sp_DepartamentosPorNombre"
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Departamentos")

            cmd.CommandText = "sp_ColoresPorNombre"
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Colores")

            cmd.CommandText = "sp_TallasPorNombre"
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Tallas")

            cmd.CommandText = "sp_TiposDeMonedaPorDescripcionSAT"
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "TdeM")

            cmd.CommandText = "sp_ProveedoresPorNombre"
            da.SelectCommand = cmd
            da.Fill(dsPrincipal, "Proveedores")
        End Using

        Return dsPrincipal
    End Function

    ''' <summary>
    ''' Sends a product code to sp_GrabarCodigoDeProducto and returns whatever rows the procedure
    ''' produces as an open reader.
    ''' </summary>
    Public Function GrabarCodigoDeProducto(ByVal BdD As String, _
                                     ByVal Srvr As String, _
                                     ByVal Producto As String) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_GrabarCodigoDeProducto")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(objConn)
        GrabarCodigoDeProducto = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves a product's main record through sp_GrabarProducto. Most values pass through
    ''' oProcGenerales.ValidaNulosCampoA for text columns or ValidaNulosCampoN for numeric ones
    ''' before they are assigned, so the values sent are whatever those helpers return; Producto and
    ''' KitArmado go in unchanged.
    ''' </summary>
    Public Function GrabarDatosProducto(ByVal BdD As String, _
                                     ByVal Srvr As String, _
                                     ByVal Producto As String, _
                                     ByVal Descripcion As String, _
                                     ByVal ClaveProdServ As String, _
                                     ByVal DescClaveProdServ As String, _
                                     ByVal CodigoDeBarras As String, _
                                     ByVal KitArmado As Boolean, _
                                     ByVal Presentacion As Object, _
                                     ByVal ContenidoDeLaPresentacion As Decimal, _
                                     ByVal UnidadDeMedidaDePresentacion As Object, _
                                     ByVal Marca As Object, _
                                     ByVal Departamento As Object, _
                                     ByVal Familia As Object, _
                                     ByVal Modelo As Object, _
                                     ByVal Color As Object, _
                                     ByVal Talla As Object, _
                                     ByVal Subproducto As Object, _
                                     ByVal PrecioDeLista As Object, _
                                     ByVal Descuento1 As Object, _
                                     ByVal Descuento2 As Object, _
                                     ByVal Descuento3 As Object, _
                                     ByVal Descuento4 As Object, _
                                     ByVal Descuento5 As Object, _
                                     ByVal PrecioUnitario As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_GrabarProducto")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        ' The second argument to the helpers is True for the descriptive and catalog fields in
        ' this function and False for the quantity, price and discount fields below.
        objCmd.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        ' ClaveProdServ is declared with 8 characters, so a longer value reaches the procedure as
        ' its first 8.
        objCmd.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(ClaveProdServ, True)
        objCmd.Parameters.Add("@DescClaveProdServ", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(DescClaveProdServ, True)
        objCmd.Parameters.Add("@CodigoDeBarras", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CodigoDeBarras, True)
        ' KitArmado is a Boolean and maps directly onto the Bit parameter.
        objCmd.Parameters.Add("@KitArmado", SqlDbType.Bit).Value = KitArmado
        objCmd.Parameters.Add("@Presentacion", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Presentacion, True)
        ' ContenidoDeLaPresentacion is a Decimal but the parameter is Float, so the value travels
        ' as a Double and may lose digits beyond double precision.
        objCmd.Parameters.Add("@ContenidoDeLaPresentacion", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ContenidoDeLaPresentacion, False)
        objCmd.Parameters.Add("@UnidadDeMedidaDePresentacion", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoN(UnidadDeMedidaDePresentacion, True)
        objCmd.Parameters.Add("@Marca", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Marca, True)
        objCmd.Parameters.Add("@Departamento", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Departamento, True)
        objCmd.Parameters.Add("@Familia", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Familia, True)
        ' Modelo is an Object here and a String in RegrabarDatosProducto; both go through
        ' ValidaNulosCampoA into a 20-character parameter.
        objCmd.Parameters.Add("@Modelo", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(Modelo, True)
        objCmd.Parameters.Add("@Color", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Color, True)
        objCmd.Parameters.Add("@Talla", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Talla, True)
        objCmd.Parameters.Add("@Subproducto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Subproducto, True)
        ' The list price, five discounts and unit price are all sent as Float values with the
        ' helper flag False.
        objCmd.Parameters.Add("@PrecioDeLista", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PrecioDeLista, False)
        objCmd.Parameters.Add("@Descuento1", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento1, False)
        objCmd.Parameters.Add("@Descuento2", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento2, False)
        objCmd.Parameters.Add("@Descuento3", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento3, False)
        objCmd.Parameters.Add("@Descuento4", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento4, False)
        objCmd.Parameters.Add("@Descuento5", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento5, False)
        objCmd.Parameters.Add("@PrecioUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PrecioUnitario, False)
        AbrirConexion(objConn)
        GrabarDatosProducto = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves the second group of product data through sp_GrabarProducto2: the sub-product, three
    ''' similar products, currency code, notes and the cancelled flag.
    ''' </summary>
    Public Function GrabarDatosProducto2(ByVal BdD As String, _
                                     ByVal Srvr As String, _
                                     ByVal Producto As String, _
                                     ByVal ProductoSimilar1 As Object, _
                                     ByVal ProductoSimilar2 As Object, _
                                     ByVal ProductoSimilar3 As Object, _
                                     ByVal SubProducto As Object, _
                                     ByVal TipoDeMoneda As Object, _
                                     ByVal Observaciones As Object, _
                                     ByVal ProductoCancelado As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_GrabarProducto2")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        ' Every text value in this function uses flag False with ValidaNulosCampoA, whereas
        ' GrabarDatosProducto and GrabarDatosProducto3 use True for their text values.
        objCmd.Parameters.Add("@SubProducto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(SubProducto, False)
        objCmd.Parameters.Add("@ProductoSimilar1", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ProductoSimilar1, False)
        objCmd.Parameters.Add("@ProductoSimilar2", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ProductoSimilar2, False)
        objCmd.Parameters.Add("@ProductoSimilar3", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ProductoSimilar3, False)
        ' The currency is sent here as text of at most 3 characters.
        objCmd.Parameters.Add("@TipoDeMoneda", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(TipoDeMoneda, False)
        objCmd.Parameters.Add("@Observaciones", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(Observaciones, False)
        ' ProductoCancelado is an Object assigned straight to the Bit parameter; with Option
        ' Strict Off no conversion is checked here, and the provider converts the value when the
        ' command executes.
        objCmd.Parameters.Add("@ProductoCancelado", SqlDbType.Bit).Value = ProductoCancelado
        AbrirConexion(objConn)
        GrabarDatosProducto2 = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves the third group of product data through sp_GrabarProducto3: serial-number handling,
    ''' similar products, suggested-price settings, supplier, and who saved it and when.
    ''' </summary>
    Public Function GrabarDatosProducto3(ByVal BdD As String, _
                                     ByVal Srvr As String, _
                                     ByVal Producto As String, _
                                     ByVal ManejaNumerosDeSerie As Boolean, _
                                     ByVal ProductoSimilar1 As Object, _
                                     ByVal ProductoSimilar2 As Object, _
                                     ByVal ProductoSimilar3 As Object, _
                                     ByVal MetodoDeCalculoDePrecioSugerido As Object, _
                                     ByVal FactorAIncrementarEnPrecioSugerido As Object, _
                                     ByVal FactorDeRedondeoEnPrecioSugerido As Object, _
                                     ByVal Proveedor As Object, _
                                     ByVal UsuarioAGrabar As String, _
                                     ByVal FechaDeActualizacion As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_GrabarProducto3")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        objCmd.Parameters.Add("@ManejaNumerosDeSerie", SqlDbType.Bit).Value = ManejaNumerosDeSerie
        objCmd.Parameters.Add("@ProductoSimilar1", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ProductoSimilar1, True)
        objCmd.Parameters.Add("@ProductoSimilar2", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ProductoSimilar2, True)
        objCmd.Parameters.Add("@ProductoSimilar3", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ProductoSimilar3, True)
        ' The suggested-price method is an Object sent straight to a Bit parameter, without either
        ' helper.
        objCmd.Parameters.Add("@MetodoDeCalculoDePrecioSugerido", SqlDbType.Bit).Value = MetodoDeCalculoDePrecioSugerido
        objCmd.Parameters.Add("@FactorAIncrementarEnPrecioSugerido", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(FactorAIncrementarEnPrecioSugerido, False)
        objCmd.Parameters.Add("@FactorDeRedondeoEnPrecioSugerido", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(FactorDeRedondeoEnPrecioSugerido, False)
        ' Proveedor goes through ValidaNulosCampoN with flag False, unlike the catalog ids in
        ' GrabarDatosProducto, which use True.
        objCmd.Parameters.Add("@Proveedor", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Proveedor, False)
        ' The user name is sent unchanged and cut to 15 characters, and the update date goes as
        ' text of at most 10 characters.
        objCmd.Parameters.Add("@UsuarioAGrabar", SqlDbType.NVarChar, 15).Value = UsuarioAGrabar
        objCmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion
        AbrirConexion(objConn)
        GrabarDatosProducto3 = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves one component of a kit for one warehouse through sp_GrabarProductoDeKit; a kit with
    ''' several components takes one call per component.
    ''' </summary>
    Public Function GrabarProductoDeKit(ByVal BdD As String, _
                                     ByVal Srvr As String, _
                                     ByVal Almacen As Integer, _
                                     ByVal Producto As String, _
                                     ByVal ProductoDeKit As String, _
                                     ByVal Cantidad As Decimal) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_GrabarProductoDeKit")
        objCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        objCmd.Parameters.Add("@ProductoDeKit", SqlDbType.NVarChar, 50).Value = ProductoDeKit
        ' The quantity is a Decimal passed through ValidaNulosCampoN with flag False and sent as
        ' Float.
        objCmd.Parameters.Add("@CantidadDeProductos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Cantidad, False)
        AbrirConexion(objConn)
        GrabarProductoDeKit = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Updates an existing product through sp_RegrabarProducto with the same parameter names,
    ''' sizes, types and helper flags as GrabarDatosProducto, so a change to one list of parameters
    ''' usually needs the same change in the other.
    ''' </summary>
    Public Function RegrabarDatosProducto(ByVal BdD As String, _
                                     ByVal Srvr As String, _
                                     ByVal Producto As String, _
                                     ByVal Descripcion As String, _
                                     ByVal ClaveProdServ As String, _
                                     ByVal DescClaveProdServ As String, _
                                     ByVal CodigoDeBarras As String, _
                                     ByVal KitArmado As Boolean, _
                                     ByVal Presentacion As Object, _
                                     ByVal ContenidoDeLaPresentacion As Decimal, _
                                     ByVal UnidadDeMedidaDePresentacion As Object, _
                                     ByVal Marca As Object, _
                                     ByVal Departamento As Object, _
                                     ByVal Familia As Object, _
                                     ByVal Modelo As String, _
                                     ByVal Color As Object, _
                                     ByVal Talla As Object, _
                                     ByVal SubProducto As Object, _
                                     ByVal PrecioDeLista As Object, _
                                     ByVal Descuento1 As Object, _
                                     ByVal Descuento2 As Object, _
                                     ByVal Descuento3 As Object, _
                                     ByVal Descuento4 As Object, _
                                     ByVal Descuento5 As Object, _
                                     ByVal PrecioUnitario As Object) As SqlDataReader

        ' BaseDeDatos and Server are set before the locals are declared here, which still keeps
        ' them ahead of PrepararConexion.
        BaseDeDatos = BdD
        Server = Srvr
        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_RegrabarProducto")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        ' Descripcion is declared here with 1000 characters, as in GrabarDatosProducto, so a longer
        ' text reaches the procedure as its first 1000.
        objCmd.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        ' As in GrabarDatosProducto, the SAT product key is limited to 8 characters and its
        ' description to 1000.
        objCmd.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(ClaveProdServ, True)
        objCmd.Parameters.Add("@DescClaveProdServ", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(DescClaveProdServ, True)
        objCmd.Parameters.Add("@CodigoDeBarras", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CodigoDeBarras, True)
        objCmd.Parameters.Add("@KitArmado", SqlDbType.Bit).Value = KitArmado
        objCmd.Parameters.Add("@Presentacion", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Presentacion, True)
        objCmd.Parameters.Add("@ContenidoDeLaPresentacion", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ContenidoDeLaPresentacion, False)
        objCmd.Parameters.Add("@UnidadDeMedidaDePresentacion", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoN(UnidadDeMedidaDePresentacion, True)
        objCmd.Parameters.Add("@Marca", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Marca, True)
        objCmd.Parameters.Add("@Departamento", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Departamento, True)
        objCmd.Parameters.Add("@Familia", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Familia, True)
        objCmd.Parameters.Add("@Modelo", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(Modelo, True)
        objCmd.Parameters.Add("@Color", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Color, True)
        objCmd.Parameters.Add("@Talla", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Talla, True)
        ' The argument is named SubProducto here but the parameter name stays @Subproducto; SQL
        ' Server matches parameter names without regard to case under a default case-insensitive
        ' collation.
        objCmd.Parameters.Add("@Subproducto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(SubProducto, True)
        objCmd.Parameters.Add("@PrecioDeLista", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PrecioDeLista, False)
        objCmd.Parameters.Add("@Descuento1", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento1, False)
        objCmd.Parameters.Add("@Descuento2", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento2, False)
        objCmd.Parameters.Add("@Descuento3", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento3, False)
        objCmd.Parameters.Add("@Descuento4", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento4, False)
        objCmd.Parameters.Add("@Descuento5", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento5, False)
        objCmd.Parameters.Add("@PrecioUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PrecioUnitario, False)
        AbrirConexion(objConn)
        RegrabarDatosProducto = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Replaces a product's photo and its file extension through sp_RegrabarFotografia;
    ''' ActualizarFotografia calls the same procedure but sends the photo through ValidaNulosCampoN
    ''' first.
    ''' </summary>
    Public Function RegrabarFotografia(ByVal BdD As String, _
                                 ByVal Srvr As String, _
                                 ByVal Producto As String, _
                                 ByVal Fotografia As Object, _
                                 ByVal ExtensionDeLaFoto As Object) As SqlDataReader

        BaseDeDatos = BdD
        Server = Srvr
        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_RegrabarFotografia")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        ' The photo is assigned unchanged to an Image parameter, which expects a byte array. A
        ' parameter whose Value is Nothing is not sent at all by ADO.NET, so Nothing and
        ' DBNull.Value lead to different results in the procedure.
        objCmd.Parameters.Add("@Fotografia", SqlDbType.Image).Value = Fotografia
        ' The extension is limited to 4 characters.
        objCmd.Parameters.Add("@ExtensionDeLaFoto", SqlDbType.NVarChar, 4).Value = oProcGenerales.ValidaNulosCampoA(ExtensionDeLaFoto, True)
        AbrirConexion(objConn)
        RegrabarFotografia = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves the web-site description of a product through spGrabarInformacionWeb: a long
    ''' description, two document names, whether to show the price and the text shown instead.
    ''' </summary>
    Public Function GrabarInformacionWeb(ByVal BdD As String, _
                                         ByVal Srvr As String, _
                                         ByVal Producto As String, _
                                         ByVal DescripcionEspecifica As Object, _
                                         ByVal InstructivoPDF As Object, _
                                         ByVal InformacionTecnicaPDF As Object, _
                                         ByVal MostrarPrecio As Boolean, _
                                         ByVal TextoSiNoMostrarPrecio As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "spGrabarInformacionWeb")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        ' The description takes up to 4000 characters, the largest size used for a sized NVarChar
        ' parameter in this class.
        objCmd.Parameters.Add("@DescripcionEspecifica", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(DescripcionEspecifica, True)
        objCmd.Parameters.Add("@InstructivoPDF", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(InstructivoPDF, True)
        objCmd.Parameters.Add("@InformacionTecnicaPDF", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(InformacionTecnicaPDF, True)
        ' MostrarPrecio is a Boolean but still goes through ValidaNulosCampoN with flag True
        ' before reaching the Bit parameter.
        objCmd.Parameters.Add("@MostrarPrecio", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(MostrarPrecio, True)
        objCmd.Parameters.Add("@TextoSiNoMostrarPrecio", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(TextoSiNoMostrarPrecio, True)
        AbrirConexion(objConn)
        GrabarInformacionWeb = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Records one web image name for a product under a sequence number through spGrabarImagenWeb.
    ''' RegrabarImagenWeb sends the same three values to spRegrabarImagenWeb, so Secuencia is what
    ''' tells the images of one product apart.
    ''' </summary>
    Public Function GrabarImagenWeb(ByVal BdD As String, _
                             ByVal Srvr As String, _
                             ByVal Producto As String, _
                             ByVal Secuencia As Integer, _
                             ByVal Nombre As String) As SqlDataReader

        BaseDeDatos = BdD
        Server = Srvr
        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "spGrabarImagenWeb")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        objCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' The name is sent unchanged and limited to 60 characters.
        objCmd.Parameters.Add("@Nombre", SqlDbType.NVarChar, 60).Value = Nombre
        AbrirConexion(objConn)
        GrabarImagenWeb = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Identical in parameters to GrabarImagenWeb; only the procedure name, spRegrabarImagenWeb,
    ''' differs.
    ''' </summary>
    Public Function RegrabarImagenWeb(ByVal BdD As String, _
                                 ByVal Srvr As String, _
                                 ByVal Producto As String, _
                                 ByVal Secuencia As Integer, _
                                 ByVal Nombre As String) As SqlDataReader

        BaseDeDatos = BdD
        Server = Srvr
        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "spRegrabarImagenWeb")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        objCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        objCmd.Parameters.Add("@Nombre", SqlDbType.NVarChar, 60).Value = Nombre
        AbrirConexion(objConn)
        RegrabarImagenWeb = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Replaces the thumbnail bytes for one product image, identified by product and sequence,
    ''' through sp_RegrabarThumbnailWeb.
    ''' </summary>
    Public Function RegrabarThumbnailWeb(ByVal BdD As String, _
                                 ByVal Srvr As String, _
                                 ByVal Producto As String, _
                                 ByVal Secuencia As Integer, _
                                 ByVal Thumbnail As Object) As SqlDataReader

        BaseDeDatos = BdD
        Server = Srvr
        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_RegrabarThumbnailWeb")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        objCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' The thumbnail is assigned unchanged to an Image parameter, so the same Nothing versus
        ' DBNull.Value distinction applies as for the photo in RegrabarFotografia.
        objCmd.Parameters.Add("@Thumbnail", SqlDbType.Image).Value = Thumbnail
        AbrirConexion(objConn)
        RegrabarThumbnailWeb = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves four featured product codes and the user through spRegistrarProductosEspecialesWeb,
    ''' returning the procedure's rows as an open reader.
    ''' </summary>
    Public Function RegistrarProductosEspecialesWeb(ByVal BdD As String, _
                                                    ByVal Srvr As String, _
                                                    ByVal Producto1 As Object, _
                                                    ByVal Producto2 As Object, _
                                                    ByVal Producto3 As Object, _
                                                    ByVal Producto4 As Object, _
                                                    ByVal Usuario As Object) As SqlDataReader

        BaseDeDatos = BdD
        Server = Srvr
        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        PrepararConexion(objConn)

        PrepararComandoPA(objConn, objCmd, "spRegistrarProductosEspecialesWeb")

        ' @Id is fixed at 1, so every call sends the same id with its four products.
        objCmd.Parameters.Add("@Id", SqlDbType.Int).Value = 1
        ' The four product codes and the user go in unchanged, without the null helpers, each cut
        ' to its declared size.
        objCmd.Parameters.Add("@Producto1", SqlDbType.NVarChar, 50).Value = Producto1
        objCmd.Parameters.Add("@Producto2", SqlDbType.NVarChar, 50).Value = Producto2
        objCmd.Parameters.Add("@Producto3", SqlDbType.NVarChar, 50).Value = Producto3
        objCmd.Parameters.Add("@Producto4", SqlDbType.NVarChar, 50).Value = Producto4
        objCmd.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        AbrirConexion(objConn)
        RegistrarProductosEspecialesWeb = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves seven about-us texts and seven opportunity texts, then, only if the procedure answers
    ''' Resultado = OK and ArrOPO is not Nothing, saves each element of ArrOPO with its own
    ''' procedure call. The function returns False when any element call answers NOK; the other
    ''' outcomes return True.
    ''' </summary>
    Public Function RegistrarQuienesSomosYOportunidadesWeb(ByVal BdD As String, _
                                                           ByVal Srvr As String, _
                                                           ByVal QS1 As Object, _
                                                           ByVal QS2 As Object, _
                                                           ByVal QS3 As Object, _
                                                           ByVal QS4 As Object, _
                                                           ByVal QS5 As Object, _
                                                           ByVal QS6 As Object, _
                                                           ByVal QS7 As Object, _
                                                           ByVal Opo1 As Object, _
                                                           ByVal Opo2 As Object, _
                                                           ByVal Opo3 As Object, _
                                                           ByVal Opo4 As Object, _
                                                           ByVal Opo5 As Object, _
                                                           ByVal Opo6 As Object, _
                                                           ByVal Opo7 As Object, _
                                                           ByVal ArrOPO As Object) As Boolean

        ' Starts True and only the element loop below can change it.
        Dim bResultado As Boolean = True
        Dim objReader As SqlDataReader = Nothing
        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand
        Dim i As Integer

        BaseDeDatos = BdD
        Server = Srvr
        objConn = Nothing
        objCmd = Nothing
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "spRegistrarQuienesSomosYOportunidadesWeb")

        ' @Id is fixed at 1 for the main record of this section.
        objCmd.Parameters.Add("@Id", SqlDbType.Int).Value = 1
        ' All fourteen texts use SqlDbType.Text, which has no size limit here, and are sent
        ' unchanged.
        objCmd.Parameters.Add("@QS1", SqlDbType.Text).Value = QS1
        objCmd.Parameters.Add("@QS2", SqlDbType.Text).Value = QS2
        objCmd.Parameters.Add("@QS3", SqlDbType.Text).Value = QS3
        objCmd.Parameters.Add("@QS4", SqlDbType.Text).Value = QS4
        objCmd.Parameters.Add("@QS5", SqlDbType.Text).Value = QS5
        objCmd.Parameters.Add("@QS6", SqlDbType.Text).Value = QS6
        objCmd.Parameters.Add("@QS7", SqlDbType.Text).Value = QS7
        objCmd.Parameters.Add("@Opo1", SqlDbType.Text).Value = Opo1
        objCmd.Parameters.Add("@Opo2", SqlDbType.Text).Value = Opo2
        objCmd.Parameters.Add("@Opo3", SqlDbType.Text).Value = Opo3
        objCmd.Parameters.Add("@Opo4", SqlDbType.Text).Value = Opo4
        objCmd.Parameters.Add("@Opo5", SqlDbType.Text).Value = Opo5
        objCmd.Parameters.Add("@Opo6", SqlDbType.Text).Value = Opo6
        objCmd.Parameters.Add("@Opo7", SqlDbType.Text).Value = Opo7
        AbrirConexion(objConn)
        objReader = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' HasRows is checked before Read so an empty result skips the Resultado test instead of
        ' reading from an empty reader.
        If objReader.HasRows = True Then
            objReader.Read()
            ' With Option Strict Off the column value is compared to the string late-bound.
            If objReader.Item("Resultado") = "OK" Then
                If IsNothing(ArrOPO) = False Then
                    ' The first reader, and with it its connection, is closed before the loop
                    ' because every element call below opens and closes a connection of its own.
                    objReader.Close()
                    objReader = Nothing
                    ' UBound gives the last index, so an array of 3 descriptions runs i = 0, 1, 2.
                    For i = 0 To UBound(ArrOPO)
                        ' Preparation is repeated for every element, so each element runs as its
                        ' own procedure call, opened by AbrirConexion and closed together with its
                        ' reader.
                        PrepararConexion(objConn)
                        PrepararComandoPA(objConn, objCmd, "spRegistrarElementoOportunidadesWeb")
                        ' Ids start at 1: i = 0 sends @Id 1, i = 2 sends @Id 3.
                        objCmd.Parameters.Add("@Id", SqlDbType.Int).Value = i + 1
                        ' Each description is limited to 256 characters.
                        objCmd.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 256).Value = ArrOPO(i)
                        AbrirConexion(objConn)
                        objReader = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
                        If objReader.HasRows = True Then
                            objReader.Read()
                            ' Only an explicit NOK marks a failure; any other value, or no row at
                            ' all, leaves the result unchanged and the loop goes on to the next
                            ' element.
                            If objReader.Item("Resultado") = "NOK" Then
                                ' The message shows the zero-based index i, so the element sent
                                ' with @Id 1 is reported as element 0.
                                MsgBox("El elemento " & i.ToString.Trim & " de oportunidades no fue correctamente registrado. Notifique a su Administrador de sistemas", vbExclamation, "ELEMENTO NO REGISTRADO")
                                bResultado = False
                            End If
                        End If
                        ' Each element's reader is closed before the next iteration replaces
                        ' objReader.
                        objReader.Close()
                    Next
                End If
            End If
        End If
        ' Closes the first reader on the paths where the loop never ran; on the loop path
        ' objReader is already closed and closing it again has no effect.
        If objReader IsNot Nothing Then objReader.Close()
        RegistrarQuienesSomosYOportunidadesWeb = bResultado
    End Function

    ''' <summary>
    ''' Saves the privacy notice in three groups of seven texts, then, after a Resultado of OK,
    ''' saves the elements of ArrDPR and then those of ArrARCO, each element by its own procedure
    ''' call. The Boolean result becomes False if any element call answers NOK.
    ''' </summary>
    Public Function RegistrarAvisoDePrivacidadWeb(ByVal BdD As String, _
                                                           ByVal Srvr As String, _
                                                           ByVal ADP1 As Object, _
                                                           ByVal ADP2 As Object, _
                                                           ByVal ADP3 As Object, _
                                                           ByVal ADP4 As Object, _
                                                           ByVal ADP5 As Object, _
                                                           ByVal ADP6 As Object, _
                                                           ByVal ADP7 As Object, _
                                                           ByVal DPR1 As Object, _
                                                           ByVal DPR2 As Object, _
                                                           ByVal DPR3 As Object, _
                                                           ByVal DPR4 As Object, _
                                                           ByVal DPR5 As Object, _
                                                           ByVal DPR6 As Object, _
                                                           ByVal DPR7 As Object, _
                                                           ByVal ArrDPR As Object, _
                                                           ByVal ARCO1 As Object, _
                                                           ByVal ARCO2 As Object, _
                                                           ByVal ARCO3 As Object, _
                                                           ByVal ARCO4 As Object, _
                                                           ByVal ARCO5 As Object, _
                                                           ByVal ARCO6 As Object, _
                                                           ByVal ARCO7 As Object, _
                                                           ByVal ArrARCO As Object) As Boolean

        Dim bResultado As Boolean = True
        Dim objReader As SqlDataReader = Nothing
        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand
        Dim i As Integer

        BaseDeDatos = BdD
        Server = Srvr
        objConn = Nothing
        objCmd = Nothing
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "spRegistrarAvisoDePrivacidadWeb")

        ' @Id is fixed at 1 for the main record, as in the other Registrar web functions.
        objCmd.Parameters.Add("@Id", SqlDbType.Int).Value = 1
        ' The twenty-one texts go unchanged as SqlDbType.Text parameters.
        objCmd.Parameters.Add("@ADP1", SqlDbType.Text).Value = ADP1
        objCmd.Parameters.Add("@ADP2", SqlDbType.Text).Value = ADP2
        objCmd.Parameters.Add("@ADP3", SqlDbType.Text).Value = ADP3
        objCmd.Parameters.Add("@ADP4", SqlDbType.Text).Value = ADP4
        objCmd.Parameters.Add("@ADP5", SqlDbType.Text).Value = ADP5
        objCmd.Parameters.Add("@ADP6", SqlDbType.Text).Value = ADP6
        objCmd.Parameters.Add("@ADP7", SqlDbType.Text).Value = ADP7
        objCmd.Parameters.Add("@DPR1", SqlDbType.Text).Value = DPR1
        objCmd.Parameters.Add("@DPR2", SqlDbType.Text).Value = DPR2
        objCmd.Parameters.Add("@DPR3", SqlDbType.Text).Value = DPR3
        objCmd.Parameters.Add("@DPR4", SqlDbType.Text).Value = DPR4
        objCmd.Parameters.Add("@DPR5", SqlDbType.Text).Value = DPR5
        objCmd.Parameters.Add("@DPR6", SqlDbType.Text).Value = DPR6
        objCmd.Parameters.Add("@DPR7", SqlDbType.Text).Value = DPR7
        objCmd.Parameters.Add("@ARCO1", SqlDbType.Text).Value = ARCO1
        objCmd.Parameters.Add("@ARCO2", SqlDbType.Text).Value = ARCO2
        objCmd.Parameters.Add("@ARCO3", SqlDbType.Text).Value = ARCO3
        objCmd.Parameters.Add("@ARCO4", SqlDbType.Text).Value = ARCO4
        objCmd.Parameters.Add("@ARCO5", SqlDbType.Text).Value = ARCO5
        objCmd.Parameters.Add("@ARCO6", SqlDbType.Text).Value = ARCO6
        objCmd.Parameters.Add("@ARCO7", SqlDbType.Text).Value = ARCO7
        AbrirConexion(objConn)
        objReader = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' Both element arrays are written only when the main procedure returns a row whose
        ' Resultado is OK.
        If objReader.HasRows = True Then
            objReader.Read()
            If objReader.Item("Resultado") = "OK" Then
                ' The first reader is closed here only when ArrDPR is present; otherwise it stays
                ' open until the ARCO block or the end of the function.
                If IsNothing(ArrDPR) = False Then
                    objReader.Close()
                    objReader = Nothing
                    For i = 0 To UBound(ArrDPR)
                        PrepararConexion(objConn)
                        PrepararComandoPA(objConn, objCmd, "spRegistrarElementoDatosPersonalesRecabadosWeb")
                        ' Element ids restart at 1 for each array, so element 0 of ArrDPR and
                        ' element 0 of ArrARCO are both sent with @Id 1, to different procedures.
                        objCmd.Parameters.Add("@Id", SqlDbType.Int).Value = i + 1
                        objCmd.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 256).Value = ArrDPR(i)
                        AbrirConexion(objConn)
                        objReader = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
                        If objReader.HasRows = True Then
                            objReader.Read()
                            If objReader.Item("Resultado") = "NOK" Then
                                ' The message shows the zero-based index, as in
                                ' RegistrarQuienesSomosYOportunidadesWeb.
                                MsgBox("El elemento " & i.ToString.Trim & " de Datos Personales Recabados no fue correctamente registrado. Notifique a su Administrador de sistemas", vbExclamation, "ELEMENTO NO REGISTRADO")
                                bResultado = False
                            End If
                        End If
                        objReader.Close()
                    Next
                End If
                ' Runs whether or not ArrDPR was present, as long as the main result was OK.
                If IsNothing(ArrARCO) = False Then
                    ' When ArrDPR was Nothing the first reader is still open at this point, so it
                    ' is closed before the ARCO loop opens new connections; after the DPR loop the
                    ' reader is already closed and this Close has no effect.
                    If objReader IsNot Nothing Then objReader.Close()
                    objReader = Nothing
                    For i = 0 To UBound(ArrARCO)
                        PrepararConexion(objConn)
                        PrepararComandoPA(objConn, objCmd, "spRegistrarElementoARCOWeb")
                        objCmd.Parameters.Add("@Id", SqlDbType.Int).Value = i + 1
                        ' Each ARCO description is limited to 256 characters, like the other
                        ' element descriptions.
                        objCmd.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 256).Value = ArrARCO(i)
                        AbrirConexion(objConn)
                        objReader = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
                        If objReader.HasRows = True Then
                            objReader.Read()
                            If objReader.Item("Resultado") = "NOK" Then
                                MsgBox("El elemento " & i.ToString.Trim & " de ARCO no fue correctamente registrado. Notifique a su Administrador de sistemas", vbExclamation, "ELEMENTO NO REGISTRADO")
                                bResultado = False
                            End If
                        End If
                        objReader.Close()
                    Next
                End If
            End If
        End If
        ' Closes the first reader on the paths where neither loop ran.
        If objReader IsNot Nothing Then objReader.Close()
        RegistrarAvisoDePrivacidadWeb = bResultado
    End Function

    ''' <summary>
    ''' Saves contact and footer details in one call to spRegistrarContactoYPieDePaginaWeb and
    ''' returns False only when the procedure answers NOK.
    ''' </summary>
    Public Function RegistrarContactoYPieDePaginaWeb(ByVal BdD As String, _
                                                    ByVal Srvr As String, _
                                                    ByVal Domicilio As Object, _
                                                    ByVal Colonia As Object, _
                                                    ByVal Municipio As Object, _
                                                    ByVal Estado As Object, _
                                                    ByVal Pais As Object, _
                                                    ByVal CodigoDePaisWA As Object, _
                                                    ByVal WhatsApp As Object, _
                                                    ByVal Telefono1 As Object, _
                                                    ByVal Telefono2 As Object, _
                                                    ByVal Facebook As Object, _
                                                    ByVal Twitter As Object, _
                                                    ByVal GooglePlus As Object, _
                                                    ByVal mailto As Object, _
                                                    ByVal UbicacionGoogleMaps As Object) As Boolean

        Dim bResultado As Boolean = True
        Dim objReader As SqlDataReader = Nothing
        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        BaseDeDatos = BdD
        Server = Srvr
        objConn = Nothing
        objCmd = Nothing
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "spRegistrarContactoYPieDePaginaWeb")

        ' @Id is fixed at 1, so each call sends the same single contact record id.
        objCmd.Parameters.Add("@Id", SqlDbType.Int).Value = 1
        ' All values go in unchanged, each limited to its declared size, for example 15 characters
        ' for the phone numbers and 5 for the WhatsApp country code.
        objCmd.Parameters.Add("@Domicilio", SqlDbType.NVarChar, 256).Value = Domicilio
        objCmd.Parameters.Add("@Colonia", SqlDbType.NVarChar, 256).Value = Colonia
        objCmd.Parameters.Add("@Municipio", SqlDbType.NVarChar, 60).Value = Municipio
        objCmd.Parameters.Add("@Estado", SqlDbType.NVarChar, 50).Value = Estado
        objCmd.Parameters.Add("@Pais", SqlDbType.NVarChar, 100).Value = Pais
        objCmd.Parameters.Add("@CodigoDePaisWA", SqlDbType.NVarChar, 5).Value = CodigoDePaisWA
        objCmd.Parameters.Add("@WhatsApp", SqlDbType.NVarChar, 15).Value = WhatsApp
        objCmd.Parameters.Add("@Telefono1", SqlDbType.NVarChar, 15).Value = Telefono1
        objCmd.Parameters.Add("@Telefono2", SqlDbType.NVarChar, 15).Value = Telefono2
        objCmd.Parameters.Add("@Facebook", SqlDbType.NVarChar, 256).Value = Facebook
        objCmd.Parameters.Add("@Twitter", SqlDbType.NVarChar, 256).Value = Twitter
        objCmd.Parameters.Add("@GooglePlus", SqlDbType.NVarChar, 256).Value = GooglePlus
        objCmd.Parameters.Add("@mailto", SqlDbType.NVarChar, 256).Value = mailto
        ' The map location is sent as Text, so it has no size limit here.
        objCmd.Parameters.Add("@UbicacionGoogleMaps", SqlDbType.Text).Value = UbicacionGoogleMaps
        AbrirConexion(objConn)
        objReader = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' A result with no rows, or with any Resultado other than NOK, leaves the result True.
        If objReader.HasRows = True Then
            objReader.Read()
            If objReader.Item("Resultado") = "NOK" Then
                MsgBox("La información de Contacto y Pie de Pagina no fue correctamente registrada. Notifique a su Administrador de sistemas", vbExclamation, "ELEMENTO NO REGISTRADO")
                bResultado = False
            End If
        End If
        ' The reader is always closed here because there is no second step, which also closes the
        ' connection.
        objReader.Close()
        RegistrarContactoYPieDePaginaWeb = bResultado
    End Function

    ''' <summary>
    ''' Sends a new and a previous product code to sp_CopiarPreciosDeUnProducto, the new one first,
    ''' and returns its rows as an open reader.
    ''' </summary>
    Public Function CopiarPreciosDelProducto(ByVal BdD As String, _
                                             ByVal Srvr As String, _
                                             ByVal ProductoNuevo As Object, _
                                             ByVal ProductoAnterior As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_CopiarPreciosDeUnProducto")
        objCmd.Parameters.Add("@ProductoNuevo", SqlDbType.NVarChar, 50).Value = ProductoNuevo
        objCmd.Parameters.Add("@ProductoAnterior", SqlDbType.NVarChar, 50).Value = ProductoAnterior
        AbrirConexion(objConn)
        CopiarPreciosDelProducto = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Runs sp_EliminarProducto for one product; BorrarProductos has the same signature but runs
    ''' sp_BorrarProducto, so the two are not interchangeable.
    ''' </summary>
    Public Function EliminarProducto(ByVal BdD As String, _
                                             ByVal Srvr As String, _
                                             ByVal Producto As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_EliminarProducto")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(objConn)
        EliminarProducto = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Same parameter as EliminarProducto but runs sp_BorrarProducto.
    ''' </summary>
    Public Function BorrarProductos(ByVal BdD As String, _
                                             ByVal Srvr As String, _
                                             ByVal Producto As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_BorrarProducto")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(objConn)
        BorrarProductos = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Deletes the kit components of one product in one warehouse through sp_BorrarProductosDeKit;
    ''' GrabarProductoDeKit then adds them back one call per component.
    ''' </summary>
    Public Function BorrarProductosDeKit(ByVal BdD As String, _
                                             ByVal Srvr As String, _
                                             ByVal Almacen As Integer, _
                                             ByVal Producto As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_BorrarProductosDeKit")
        objCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(objConn)
        BorrarProductosDeKit = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Sends the list price, five discounts and unit cost for one product in one warehouse, with
    ''' the user and date, to sp_ActualizarPrecioDeLista.
    ''' </summary>
    Public Function ActualizarPrecioDeLista(ByVal BdD As String, _
                                               ByVal Srvr As String, _
                                               ByVal Almacen As Integer, _
                                               ByVal Producto As Object, _
                                               ByVal PrecioDeLista As Decimal, _
                                               ByVal Descuento1 As Decimal, _
                                               ByVal Descuento2 As Decimal, _
                                               ByVal Descuento3 As Decimal, _
                                               ByVal Descuento4 As Decimal, _
                                               ByVal Descuento5 As Decimal, _
                                               ByVal CostoUnitario As Decimal, _
                                               ByVal Usuario As Object, _
                                               ByVal FechaDeActualizacion As Date) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_ActualizarPrecioDeLista")
        objCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        ' The Decimal amounts are sent as Float, so each travels as a Double.
        objCmd.Parameters.Add("@PrecioDeLista", SqlDbType.Float).Value = PrecioDeLista
        objCmd.Parameters.Add("@Descuento1", SqlDbType.Float).Value = Descuento1
        objCmd.Parameters.Add("@Descuento2", SqlDbType.Float).Value = Descuento2
        objCmd.Parameters.Add("@Descuento3", SqlDbType.Float).Value = Descuento3
        objCmd.Parameters.Add("@Descuento4", SqlDbType.Float).Value = Descuento4
        objCmd.Parameters.Add("@Descuento5", SqlDbType.Float).Value = Descuento5
        objCmd.Parameters.Add("@CostoUnitario", SqlDbType.Float).Value = CostoUnitario
        objCmd.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        ' FechaDeActualizacion is a Date here but is declared as text of at most 10 characters, so
        ' the provider converts it to a string when the command executes.
        objCmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion
        AbrirConexion(objConn)
        ActualizarPrecioDeLista = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends a unit cost for a warehouse, department, family and product, with the user and date,
    ''' to sp_ActualizarCostoUnitario.
    ''' </summary>
    Public Function ActualizarCosto(ByVal BdD As String, _
                                               ByVal Srvr As String, _
                                               ByVal Almacen As Integer, _
                                               ByVal Departamento As Integer, _
                                               ByVal Familia As Integer, _
                                               ByVal Producto As String, _
                                               ByVal CostoUnitario As Decimal, _
                                               ByVal Usuario As Object, _
                                               ByVal FechaDeActualizacion As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_ActualizarCostoUnitario")
        objCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        objCmd.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        objCmd.Parameters.Add("@Familia", SqlDbType.Int).Value = Familia
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        objCmd.Parameters.Add("@CostoUnitario", SqlDbType.Float).Value = CostoUnitario
        objCmd.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        objCmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion
        AbrirConexion(objConn)
        ActualizarCosto = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends five profit percentages, one per sales tier, for a warehouse, department, family and
    ''' product to sp_ActualizarPrecioVenta.
    ''' </summary>
    Public Function ActualizarUtilidad(ByVal BdD As String, _
                                               ByVal Srvr As String, _
                                               ByVal Almacen As Integer, _
                                               ByVal Departamento As Integer, _
                                               ByVal Familia As Integer, _
                                               ByVal Producto As String, _
                                               ByVal PorcentajeDeUtilidadGramos As Decimal, _
                                               ByVal PorcentajeDeUtilidadMenudeo As Decimal, _
                                               ByVal PorcentajeDeUtilidadMedioMayoreo As Decimal, _
                                               ByVal PorcentajeDeUtilidadMayoreo As Decimal, _
                                               ByVal PorcentajeDeUtilidadSuperMayoreo As Decimal, _
                                               ByVal Usuario As Object, _
                                               ByVal FechaDeActualizacion As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_ActualizarPrecioVenta")
        objCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        objCmd.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        objCmd.Parameters.Add("@Familia", SqlDbType.Int).Value = Familia
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        ' The five percentages are Decimals sent as Float, in the order Gramos, Menudeo,
        ' MedioMayoreo, Mayoreo, SuperMayoreo.
        objCmd.Parameters.Add("@PorcentajeDeUtilidadGramos", SqlDbType.Float).Value = PorcentajeDeUtilidadGramos
        objCmd.Parameters.Add("@PorcentajeDeUtilidadMenudeo", SqlDbType.Float).Value = PorcentajeDeUtilidadMenudeo
        objCmd.Parameters.Add("@PorcentajeDeUtilidadMedioMayoreo", SqlDbType.Float).Value = PorcentajeDeUtilidadMedioMayoreo
        objCmd.Parameters.Add("@PorcentajeDeUtilidadMayoreo", SqlDbType.Float).Value = PorcentajeDeUtilidadMayoreo
        objCmd.Parameters.Add("@PorcentajeDeUtilidadSuperMayoreo", SqlDbType.Float).Value = PorcentajeDeUtilidadSuperMayoreo
        objCmd.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        objCmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion
        AbrirConexion(objConn)
        ActualizarUtilidad = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends, for each of the five sales tiers, a discount percentage, a from date, a to date and a
    ''' flag, plus the user and date, to sp_ActualizarPrecioMenosDescuentos; unlike the cost and
    ''' profit updates, no warehouse is sent.
    ''' </summary>
    Public Function ActualizarDescuento(ByVal BdD As String, _
                                               ByVal Srvr As String, _
                                               ByVal Departamento As Integer, _
                                               ByVal Familia As Integer, _
                                               ByVal Producto As String, _
                                               ByVal PorcentajeDeDescuentoGramos As Decimal, _
                                               ByVal VigenciaDesdeGramos As Object, _
                                               ByVal VigenciaHastaGramos As Object, _
                                               ByVal AgotarExistenciasGramos As Boolean, _
                                               ByVal PorcentajeDeDescuentoMenudeo As Decimal, _
                                               ByVal VigenciaDesdeMenudeo As Object, _
                                               ByVal VigenciaHastaMenudeo As Object, _
                                               ByVal AgotarExistenciasMenudeo As Boolean, _
                                               ByVal PorcentajeDeDescuentoMedioMayoreo As Decimal, _
                                               ByVal VigenciaDesdeMedioMayoreo As Object, _
                                               ByVal VigenciaHastaMedioMayoreo As Object, _
                                               ByVal AgotarExistenciasMedioMayoreo As Boolean, _
                                               ByVal PorcentajeDeDescuentoMayoreo As Decimal, _
                                               ByVal VigenciaDesdeMayoreo As Object, _
                                               ByVal VigenciaHastaMayoreo As Object, _
                                               ByVal AgotarExistenciasMayoreo As Boolean, _
                                               ByVal PorcentajeDeDescuentoSuperMayoreo As Decimal, _
                                               ByVal VigenciaDesdeSuperMayoreo As Object, _
                                               ByVal VigenciaHastaSuperMayoreo As Object, _
                                               ByVal AgotarExistenciasSuperMayoreo As Boolean, _
                                               ByVal Usuario As Object, _
                                               ByVal FechaDeActualizacion As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_ActualizarPrecioMenosDescuentos")
        objCmd.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        objCmd.Parameters.Add("@Familia", SqlDbType.Int).Value = Familia
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        objCmd.Parameters.Add("@PorcentajeDeDescuentoGramos", SqlDbType.Float).Value = PorcentajeDeDescuentoGramos
        ' The validity dates are Objects sent unchanged as text of at most 10 characters; a
        ' Nothing value leaves the parameter out of the call.
        objCmd.Parameters.Add("@VigenciaDesdeGramos", SqlDbType.NVarChar, 10).Value = VigenciaDesdeGramos
        objCmd.Parameters.Add("@VigenciaHastaGramos", SqlDbType.NVarChar, 10).Value = VigenciaHastaGramos
        objCmd.Parameters.Add("@AgotarExistenciasGramos", SqlDbType.Bit).Value = AgotarExistenciasGramos
        objCmd.Parameters.Add("@PorcentajeDeDescuentoMenudeo", SqlDbType.Float).Value = PorcentajeDeDescuentoMenudeo
        objCmd.Parameters.Add("@VigenciaDesdeMenudeo", SqlDbType.NVarChar, 10).Value = VigenciaDesdeMenudeo
        objCmd.Parameters.Add("@VigenciaHastaMenudeo", SqlDbType.NVarChar, 10).Value = VigenciaHastaMenudeo
        objCmd.Parameters.Add("@AgotarExistenciasMenudeo", SqlDbType.Bit).Value = AgotarExistenciasMenudeo
        objCmd.Parameters.Add("@PorcentajeDeDescuentoMedioMayoreo", SqlDbType.Float).Value = PorcentajeDeDescuentoMedioMayoreo
        objCmd.Parameters.Add("@VigenciaDesdeMedioMayoreo", SqlDbType.NVarChar, 10).Value = VigenciaDesdeMedioMayoreo
        objCmd.Parameters.Add("@VigenciaHastaMedioMayoreo", SqlDbType.NVarChar, 10).Value = VigenciaHastaMedioMayoreo
        objCmd.Parameters.Add("@AgotarExistenciasMedioMayoreo", SqlDbType.Bit).Value = AgotarExistenciasMedioMayoreo
        objCmd.Parameters.Add("@PorcentajeDeDescuentoMayoreo", SqlDbType.Float).Value = PorcentajeDeDescuentoMayoreo
        objCmd.Parameters.Add("@VigenciaDesdeMayoreo", SqlDbType.NVarChar, 10).Value = VigenciaDesdeMayoreo
        objCmd.Parameters.Add("@VigenciaHastaMayoreo", SqlDbType.NVarChar, 10).Value = VigenciaHastaMayoreo
        objCmd.Parameters.Add("@AgotarExistenciasMayoreo", SqlDbType.Bit).Value = AgotarExistenciasMayoreo
        objCmd.Parameters.Add("@PorcentajeDeDescuentoSuperMayoreo", SqlDbType.Float).Value = PorcentajeDeDescuentoSuperMayoreo
        objCmd.Parameters.Add("@VigenciaDesdeSuperMayoreo", SqlDbType.NVarChar, 10).Value = VigenciaDesdeSuperMayoreo
        objCmd.Parameters.Add("@VigenciaHastaSuperMayoreo", SqlDbType.NVarChar, 10).Value = VigenciaHastaSuperMayoreo
        objCmd.Parameters.Add("@AgotarExistenciasSuperMayoreo", SqlDbType.Bit).Value = AgotarExistenciasSuperMayoreo
        objCmd.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        objCmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion
        AbrirConexion(objConn)
        ActualizarDescuento = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends a department, family, product and IVA rate, as a Float, to sp_ActualizaPrecioMasIVA.
    ''' </summary>
    Public Function ActualizaPrecioMasIVA(ByVal BdD As String, _
                                          ByVal Srvr As String, _
                                          ByVal Departamento As Integer, _
                                          ByVal Familia As Integer, _
                                          ByVal Producto As String, _
                                          ByVal IVA As Decimal) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_ActualizaPrecioMasIVA")
        objCmd.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        objCmd.Parameters.Add("@Familia", SqlDbType.Int).Value = Familia
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        objCmd.Parameters.Add("@IVA", SqlDbType.Float).Value = IVA
        AbrirConexion(objConn)
        ActualizaPrecioMasIVA = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Same selection parameters as ActualizaPrecioMasIVA but without a rate, running
    ''' sp_ActualizaPrecioMasAportacionExcenta.
    ''' </summary>
    Public Function ActualizaPrecioMasAportacionExcenta(ByVal BdD As String, _
                                          ByVal Srvr As String, _
                                          ByVal Departamento As Integer, _
                                          ByVal Familia As Integer, _
                                          ByVal Producto As String) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_ActualizaPrecioMasAportacionExcenta")
        objCmd.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        objCmd.Parameters.Add("@Familia", SqlDbType.Int).Value = Familia
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(objConn)
        ActualizaPrecioMasAportacionExcenta = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends five sale prices, one per tier, with the user and date, to
    ''' sp_ActualizarPrecioVentaPorPrecioDeVenta; here FechaDeActualizacion is a String and is cut
    ''' to 10 characters.
    ''' </summary>
    Public Function ActualizarPrecioDeVenta(ByVal BdD As String, _
                                            ByVal Srvr As String, _
                                            ByVal Departamento As Integer, _
                                            ByVal Familia As Integer, _
                                            ByVal Producto As Object, _
                                            ByVal PrecioDeVentaGramos As Decimal, _
                                            ByVal PrecioDeVentaMenudeo As Decimal, _
                                            ByVal PrecioDeVentaMedioMayoreo As Decimal, _
                                            ByVal PrecioDeVentaMayoreo As Decimal, _
                                            ByVal PrecioDeVentaSuperMayoreo As Decimal, _
                                            ByVal Usuario As Object, _
                                            ByVal FechaDeActualizacion As String) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_ActualizarPrecioVentaPorPrecioDeVenta")
        objCmd.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        objCmd.Parameters.Add("@Familia", SqlDbType.Int).Value = Familia
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        objCmd.Parameters.Add("@PrecioDeVentaGramos", SqlDbType.Float).Value = PrecioDeVentaGramos
        objCmd.Parameters.Add("@PrecioDeVentaMenudeo", SqlDbType.Float).Value = PrecioDeVentaMenudeo
        objCmd.Parameters.Add("@PrecioDeVentaMedioMayoreo", SqlDbType.Float).Value = PrecioDeVentaMedioMayoreo
        objCmd.Parameters.Add("@PrecioDeVentaMayoreo", SqlDbType.Float).Value = PrecioDeVentaMayoreo
        objCmd.Parameters.Add("@PrecioDeVentaSuperMayoreo", SqlDbType.Float).Value = PrecioDeVentaSuperMayoreo
        objCmd.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = Usuario
        objCmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion
        AbrirConexion(objConn)
        ActualizarPrecioDeVenta = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Reads a product's photo through sp_ObtenerFotografia and returns it as an open reader that
    ''' the caller must close.
    ''' </summary>
    Public Function ObtenerFotografia(ByVal BdD As String, _
                                      ByVal Srvr As String, _
                                      ByVal Producto As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_ObtenerFotografia")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(objConn)
        ObtenerFotografia = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Runs the same sp_RegrabarFotografia as RegrabarFotografia with the same three parameters,
    ''' but passes the photo through ValidaNulosCampoN with flag True before assigning it.
    ''' </summary>
    Public Function ActualizarFotografia(ByVal BdD As String, _
                                              ByVal Srvr As String, _
                                              ByVal Producto As String, _
                                              ByVal Fotografia As Object, _
                                              ByVal ExtensionDeLaFoto As Object) As SqlDataReader

        Dim objConn As New SqlConnection
        Dim objCmd As New SqlCommand
        Dim i As Integer = 0

        objConn = Nothing
        objCmd = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(objConn)
        PrepararComandoPA(objConn, objCmd, "sp_RegrabarFotografia")
        objCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        ' The Image parameter receives whatever ValidaNulosCampoN returns for the photo argument.
        objCmd.Parameters.Add("@Fotografia", SqlDbType.Image).Value = oProcGenerales.ValidaNulosCampoN(Fotografia, True)
        ' The extension is limited to 4 characters, as in RegrabarFotografia.
        objCmd.Parameters.Add("@ExtensionDeLaFoto", SqlDbType.NVarChar, 4).Value = oProcGenerales.ValidaNulosCampoA(ExtensionDeLaFoto, True)
        AbrirConexion(objConn)
        ActualizarFotografia = objCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
