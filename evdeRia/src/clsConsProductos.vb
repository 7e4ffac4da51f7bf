''' <summary>
''' Runs product, price and web-content stored procedures against a database and server that are
''' passed on every call. Every method writes BdD and Srvr into the shared BaseDeDatos and Server
''' values before calling PrepararConexion. The reader methods then build the command with
''' PrepararComandoPA, add typed parameters and open the connection last. Of the twelve methods
''' outside the web region, nine execute with CommandBehavior.CloseConnection, so closing the
''' returned SqlDataReader also closes its connection, and three pass the command to EjecutarLector.
''' The web-region methods use OleDb and return a DataSet that is fully loaded and no longer tied to
''' a connection.
''' </summary>
Public Class clsConsProductos

    ''' <summary>
    ''' Returns the rows of sp_ProductosPorAlmacenYNumero for one Almacen. Almacen is a Long but
    ''' goes out as SQL Int, so only values up to 2,147,483,647 fit.
    ''' </summary>
    Public Function ConsultaProductosPorAlmacenYNumero(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        ' Both newly created objects are dropped here, so the connection and command used below
        ' are whatever PrepararConexion and PrepararComandoPA leave in these two variables.
        myConnection = Nothing
        myCommand = Nothing

        ' BaseDeDatos and Server are not declared in this class, so the values written here
        ' outlive the call and are replaced by the next call to any method in it. They must be set
        ' before PrepararConexion, the order every method here keeps.
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ProductosPorAlmacenYNumero")


        'Parametros del SP
        myCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen


        ' The connection is opened only after the command and its parameter are complete, so
        ' nothing is left open if building them throws.
        AbrirConexion(myConnection)
        ' The reader comes from EjecutarLector rather than a direct ExecuteReader call, so that
        ' helper decides whether closing the reader also closes the connection.
        mydatareader = EjecutarLector(myCommand)
        ConsultaProductosPorAlmacenYNumero = mydatareader

    End Function
    ''' <summary>
    ''' Same steps as ConsultaProductosPorAlmacenYNumero against sp_ProductosPorAlmacenYNombre, but
    ''' this method runs ExecuteReader itself.
    ''' </summary>
    Public Function ConsultaProductosPorAlmacenYNombre(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ProductosPorAlmacenYNombre")


        'Parametros del SP
        myCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen


        AbrirConexion(myConnection)
        ' Nothing in this method closes the connection: it stays open while the caller reads, and
        ' it is released only through the returned reader.
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaProductosPorAlmacenYNombre = mydatareader

    End Function

    ''' <summary>
    ''' Filters by both Almacen and Proveedor. Both are Longs sent as SQL Int, so each must stay
    ''' within 2,147,483,647.
    ''' </summary>
    Public Function ConsultaProductosConStockMinimo(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal Proveedor As Long) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ProductosPorAlmacenConStockMinimo")


        'Parametros del SP
        myCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        myCommand.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaProductosConStockMinimo = mydatareader

    End Function

    ''' <summary>
    ''' Sends six filters to sp_ProductosConStockMinimoAMDFP: five Long codes typed as SQL Int and
    ''' one Descripcion text. The procedure alone decides how a value such as zero or an empty
    ''' Descripcion narrows the result.
    ''' </summary>
    Public Function ConsultaProductosConStockMinimoAMDFP(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal Marca As Long, ByVal Departamento As Long, ByVal Familia As Long, ByVal Proveedor As Long, ByVal Descripcion As String) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ProductosConStockMinimoAMDFP")


        'Parametros del SP
        myCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        myCommand.Parameters.Add("@Marca", SqlDbType.Int).Value = Marca
        myCommand.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        myCommand.Parameters.Add("@Familia", SqlDbType.Int).Value = Familia
        myCommand.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        ' Descripcion is declared NVarChar of size 60, so an 80-character text reaches the
        ' procedure as its first 60 characters.
        myCommand.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 60).Value = Descripcion

        AbrirConexion(myConnection)
        mydatareader = EjecutarLector(myCommand)
        ConsultaProductosConStockMinimoAMDFP = mydatareader

    End Function

    ''' <summary>
    ''' Uses one Almacen parameter and returns through ExecuteReader, like
    ''' ConsultaProductosPorAlmacenYNombre; only the procedure called differs.
    ''' </summary>
    Public Function ProductosParaTraspasosConStockMinimo(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ProductosParaTraspasosConStockMinimo")


        'Parametros del SP
        myCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ProductosParaTraspasosConStockMinimo = mydatareader

    End Function

    ''' <summary>
    ''' Passes Desde/Hasta bounds for departments, families and products, plus Almacen, to
    ''' sp_EtiquetasPorAlmacenDepartamentoFamiliaYProd. Whether the bounds are inclusive is up to
    ''' the procedure.
    ''' </summary>
    Public Function ConsProducPorAlmDeptoFamYProduc(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal DepartamentoDesde As Integer, ByVal DepartamentoHasta As Integer, ByVal FamiliaDesde As Integer, ByVal FamiliaHasta As Integer, ByVal ProductoDesde As String, ByVal ProductoHasta As String) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_EtiquetasPorAlmacenDepartamentoFamiliaYProd")


        'Parametros del SP
        myCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' The department and family bounds are Integers, so any value fits SQL Int. For example, 1
        ' and 5 are sent unchanged as the two department bounds.
        myCommand.Parameters.Add("@DepartamentoDesde", SqlDbType.Int).Value = DepartamentoDesde
        myCommand.Parameters.Add("@DepartamentoHasta", SqlDbType.Int).Value = DepartamentoHasta
        myCommand.Parameters.Add("@FamiliaDesde", SqlDbType.Int).Value = FamiliaDesde
        myCommand.Parameters.Add("@FamiliaHasta", SqlDbType.Int).Value = FamiliaHasta
        ' The product bounds travel as text of at most 50 characters, so a longer code is cut to
        ' 50 before it is sent.
        myCommand.Parameters.Add("@ProductoDesde", SqlDbType.NVarChar, 50).Value = ProductoDesde
        myCommand.Parameters.Add("@ProductoHasta", SqlDbType.NVarChar, 50).Value = ProductoHasta

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsProducPorAlmDeptoFamYProduc = mydatareader

    End Function

    ''' <summary>
    ''' Filters only by Departamento and Familia, with no Almacen parameter.
    ''' </summary>
    Public Function ConsultaProductosPorDepartamentoYFamiliaSC(ByVal BdD As String, ByVal Srvr As String, ByVal Departamento As Integer, ByVal Familia As Integer) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ConsultaProductosPorDepartamentoYFamiliaSC")


        'Parametros del SP
        myCommand.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        myCommand.Parameters.Add("@Familia", SqlDbType.Int).Value = Familia


        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaProductosPorDepartamentoYFamiliaSC = mydatareader

    End Function

    ''' <summary>
    ''' Takes Almacen as an Integer rather than a Long, so every value fits the SQL Int parameter.
    ''' It runs sp_ProductosPorAlmacenYNumeroSC through ExecuteReader directly, not EjecutarLector.
    ''' </summary>
    Public Function ConsultaProductosPorAlmacenYNumeroSC(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ProductosPorAlmacenYNumeroSC")


        'Parametros del SP
        myCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen


        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaProductosPorAlmacenYNumeroSC = mydatareader

    End Function
    ''' <summary>
    ''' Integer-typed counterpart of ConsultaProductosPorAlmacenYNombre for
    ''' sp_ProductosPorAlmacenYNombreSC.
    ''' </summary>
    Public Function ConsultaProductosPorAlmacenYNombreSC(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ProductosPorAlmacenYNombreSC")

        'Parametros del SP
        myCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaProductosPorAlmacenYNombreSC = mydatareader

    End Function
    ''' <summary>
    ''' FechaDesde and FechaHasta are strings, not DateTime values, so
    ''' sp_ConsultaPreciosDeProductosModificados is what interprets their format.
    ''' </summary>
    Public Function ConsultaPreciosModificadosDeProductosPorAlmacen(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ConsultaPreciosDeProductosModificados")

        'Parametros del SP
        myCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' Each date text is capped at 10 characters; anything past the tenth character is dropped
        ' before it is sent.
        myCommand.Parameters.Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = FechaDesde
        myCommand.Parameters.Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = FechaHasta

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaPreciosModificadosDeProductosPorAlmacen = mydatareader

    End Function
    ''' <summary>
    ''' Sends a free CadenaDeBusqueda together with Almacen. The matching rules live in
    ''' sp_ProductosPorAlmacenProductoYPVSC.
    ''' </summary>
    Public Function ConsultaProductosPorAlmacenProductoYPVSC(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal CadenaDeBusqueda As String) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ProductosPorAlmacenProductoYPVSC")

        'Parametros del SP
        myCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' With a size of 58, a 70-character search text arrives as its first 58 characters.
        myCommand.Parameters.Add("@CadenaDeBusqueda", SqlDbType.NVarChar, 58).Value = CadenaDeBusqueda

        AbrirConexion(myConnection)
        mydatareader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaProductosPorAlmacenProductoYPVSC = mydatareader

    End Function
    ''' <summary>
    ''' Searches by CadenaDeBusqueda alone, with no Almacen. The search text is typed NChar of 58, a
    ''' fixed-length type, so a shorter value is padded with spaces to 58 characters. The sibling
    ''' method above uses NVarChar instead.
    ''' </summary>
    Public Function ConsultaProductosPorProdDescYCodBarSC(ByVal BdD As String, ByVal Srvr As String, ByVal CadenaDeBusqueda As String) As SqlClient.SqlDataReader

        Dim mydatareader As SqlClient.SqlDataReader
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection = Nothing
        myCommand = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        PrepararComandoPA(myConnection, myCommand, "sp_ProductosPorProdDescYCodBarSC")

        'Parametros del SP
        myCommand.Parameters.Add("@CadenaDeBusqueda", SqlDbType.NChar, 58).Value = CadenaDeBusqueda

        AbrirConexion(myConnection)
        mydatareader = EjecutarLector(myCommand)
        ConsultaProductosPorProdDescYCodBarSC = mydatareader

    End Function

#Region "Info. Web"
    ''' <summary>
    ''' Loads the image rows of one Producto into a table named Imagen. The DataSet is complete when
    ''' it is returned, so the caller has nothing to close.
    ''' </summary>
    Public Function DSImagenPorProducto(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String) As DataSet
        Dim Ds As New DataSet
        Dim myConnection As New OleDb.OleDbConnection()
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        ' The prepared connection only supplies its ConnectionString. A second connection built
        ' from it inside Using is disposed when the method leaves the block, including through the
        ' Return inside it.
        Using myConnection2 As New OleDb.OleDbConnection(myConnection.ConnectionString)
            Dim myAdapter As New OleDb.OleDbDataAdapter()
            Dim myCommand As New OleDb.OleDbCommand
            myCommand.Connection = myConnection2
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.CommandTimeout = 60
            myCommand.CommandText = "spImagenPorProducto"
            ' OleDb binds stored-procedure parameters by position, not by name, so the order of
            ' AddWithValue calls must follow the procedure's parameter order.
            myCommand.Parameters.AddWithValue("@Producto", Producto)
            myAdapter.SelectCommand = myCommand
            ' Fill opens the closed connection itself and closes it afterwards, which is why no
            ' Open call appears. If the procedure returns several result sets, the extra tables
            ' are named Imagen1, Imagen2 and so on.
            myAdapter.Fill(Ds, "Imagen")
            Return Ds
        End Using

    End Function
    Public Function DSInformacionWebPorProducto(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String, Optional ByVal Secuencia As Integer = 0) As DataSet
        Dim Ds As New DataSet
        Dim myConnection As New OleDb.OleDbConnection()
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        Using myConnection2 As New OleDb.OleDbConnection(myConnection.ConnectionString)
            Dim myAdapter As New OleDb.OleDbDataAdapter()
            Dim myCommand As New OleDb.OleDbCommand
            myCommand.Connection = myConnection2
            myCommand.CommandType = CommandType.StoredProcedure
            ' A 60-second CommandTimeout doubles the ADO.NET default of 30 seconds before Fill
            ' gives up with a timeout.
            myCommand.CommandTimeout = 60
            myCommand.CommandText = "spInformacionDetalleWebXProducto"
            myCommand.Parameters.AddWithValue("@Producto", Producto)
            myAdapter.SelectCommand = myCommand
            myAdapter.Fill(Ds, "ProductoWeb")
            Return Ds
        End Using

    End Function
    Public Function DSInformacionWebProductosEspeciales(ByVal BdD As String, ByVal Srvr As String, ByVal Lista As Integer) As DataSet
        Dim Ds As New DataSet
        Dim myConnection As New OleDb.OleDbConnection()
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        Using myConnection2 As New OleDb.OleDbConnection(myConnection.ConnectionString)
            Dim myAdapter As New OleDb.OleDbDataAdapter()
            Dim myCommand As New OleDb.OleDbCommand
            myCommand.Connection = myConnection2
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.CommandTimeout = 60
            myCommand.CommandText = "spObtiene4ProductosEspeciales"
            myCommand.Parameters.AddWithValue("@Producto", Lista)
            myAdapter.SelectCommand = myCommand
            myAdapter.Fill(Ds, "ProductosEspeciales")
            Return Ds
        End Using

    End Function
    ''' <summary>
    ''' Id is fixed at 1, so every call sends spObtenerDatosDeGeneralesWeb the same key and reads
    ''' the table DatosGenerales.
    ''' </summary>
    Public Function DSObtenerDatosGeneralesWeb(ByVal BdD As String, ByVal Srvr As String) As DataSet
        Dim Ds As New DataSet
        Dim myConnection As New OleDb.OleDbConnection()
        Dim Id As Integer = 1
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        Using myConnection2 As New OleDb.OleDbConnection(myConnection.ConnectionString)
            Dim myAdapter As New OleDb.OleDbDataAdapter()
            Dim myCommand As New OleDb.OleDbCommand
            myCommand.Connection = myConnection2
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.CommandTimeout = 60
            myCommand.CommandText = "spObtenerDatosDeGeneralesWeb"
            myCommand.Parameters.AddWithValue("@Id", Id)
            myAdapter.SelectCommand = myCommand
            myAdapter.Fill(Ds, "DatosGenerales")
            Return Ds
        End Using

    End Function
    ''' <summary>
    ''' Calls spObtenerNuestraHistoria with no parameters; callers read the table named NH.
    ''' </summary>
    Public Function DSObtenerNuestraHistoriaWeb(ByVal BdD As String, ByVal Srvr As String) As DataSet
        Dim Ds As New DataSet
        Dim myConnection As New OleDb.OleDbConnection()
        Dim Id As Integer = 1
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        Using myConnection2 As New OleDb.OleDbConnection(myConnection.ConnectionString)
            Dim myAdapter As New OleDb.OleDbDataAdapter()
            Dim myCommand As New OleDb.OleDbCommand
            myCommand.Connection = myConnection2
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.CommandTimeout = 60
            myCommand.CommandText = "spObtenerNuestraHistoria"
            myAdapter.SelectCommand = myCommand
            myAdapter.Fill(Ds, "NH")
            Return Ds
        End Using

    End Function
    ''' <summary>
    ''' Calls its procedure without parameters and fills the table OPO.
    ''' </summary>
    Public Function DSObtenerOportunidadesWeb(ByVal BdD As String, ByVal Srvr As String) As DataSet
        Dim Ds As New DataSet
        Dim myConnection As New OleDb.OleDbConnection()
        Dim Id As Integer = 1
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        Using myConnection2 As New OleDb.OleDbConnection(myConnection.ConnectionString)
            Dim myAdapter As New OleDb.OleDbDataAdapter()
            Dim myCommand As New OleDb.OleDbCommand
            myCommand.Connection = myConnection2
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.CommandTimeout = 60
            myCommand.CommandText = "spObtenerOportunidadesWeb"
            myAdapter.SelectCommand = myCommand
            myAdapter.Fill(Ds, "OPO")
            Return Ds
        End Using

    End Function
    ''' <summary>
    ''' Fills the table DPR; callers must look it up by that exact name.
    ''' </summary>
    Public Function DSObtenerDatosPersonalesRecabadosWeb(ByVal BdD As String, ByVal Srvr As String) As DataSet
        Dim Ds As New DataSet
        Dim myConnection As New OleDb.OleDbConnection()
        Dim Id As Integer = 1
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        Using myConnection2 As New OleDb.OleDbConnection(myConnection.ConnectionString)
            Dim myAdapter As New OleDb.OleDbDataAdapter()
            Dim myCommand As New OleDb.OleDbCommand
            myCommand.Connection = myConnection2
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.CommandTimeout = 60
            myCommand.CommandText = "spObtenerDatosPersonalesRecabadosWeb"
            myAdapter.SelectCommand = myCommand
            myAdapter.Fill(Ds, "DPR")
            Return Ds
        End Using

    End Function
    ''' <summary>
    ''' Fills the table ARCO, which stays detached from the database once it is returned.
    ''' </summary>
    Public Function DSObtenerDerechosARCOWeb(ByVal BdD As String, ByVal Srvr As String) As DataSet
        Dim Ds As New DataSet
        Dim myConnection As New OleDb.OleDbConnection()
        Dim Id As Integer = 1
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(myConnection)
        Using myConnection2 As New OleDb.OleDbConnection(myConnection.ConnectionString)
            Dim myAdapter As New OleDb.OleDbDataAdapter()
            Dim myCommand As New OleDb.OleDbCommand
            myCommand.Connection = myConnection2
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.CommandTimeout = 60
            myCommand.CommandText = "spObtenerDerechosARCOWeb"
            myAdapter.SelectCommand = myCommand
            myAdapter.Fill(Ds, "ARCO")
            Return Ds
        End Using

    End Function


#End Region

End Class
