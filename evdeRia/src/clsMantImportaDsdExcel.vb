''' <summary>
''' Calls the import and profit stored procedures keyed by a brand (Marca) and supplier (Proveedor)
''' pair, and each method builds its own connection and command. Every method keeps the same order.
''' It stores the target database and server in the shared BaseDeDatos and Server values, prepares
''' the connection and the stored-procedure command, adds typed parameters, opens the connection and
''' returns a reader opened with CommandBehavior.CloseConnection. The caller owns that reader, and
''' closing it is what closes the connection.
''' </summary>
Public Class clsMantImportaDsdExcel


    Public Function ConsultaImportacionesPorMarcaYProveedor(ByVal BdD As String, ByVal SRV As String, ByVal Marca As Integer, ByVal Proveedor As Integer) As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        ' The New objects created above are dropped here. The Parameters calls below only work
        ' because PrepararConexion and PrepararComandoPA set cnn and cmd through their arguments,
        ' so those helpers must receive these variables by reference.
        cnn = Nothing : cmd = Nothing
        ' BaseDeDatos and Server are not declared in this class, so they are state shared with the
        ' connection helpers. Every method here sets them before PrepararConexion, and each call
        ' replaces the values left by the previous one.
        BaseDeDatos = BdD : Server = SRV
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_ImportacionesPorMarcaYProveedor")

        'define parámetros
        cmd.Parameters.Add("@Marca", SqlDbType.Int).Value = Marca
        cmd.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        AbrirConexion(cnn)
        ' CloseConnection ties the connection's lifetime to the reader. Nothing here closes cnn,
        ' so the connection stays open until the caller closes the returned reader.
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' There is no As clause, so the reader is returned typed as Object and the caller has to cast
    ''' it to SqlDataReader before reading rows.
    ''' </summary>
    Public Function ConsultaUtilidadesPorMarcaYProveedor(ByVal BdD As String, ByVal SRV As String, ByVal Marca As Integer, ByVal Proveedor As Integer)
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = SRV
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_UtilidadesPorMarcaYProveedor")

        'define parámetros
        cmd.Parameters.Add("@Marca", SqlDbType.Int).Value = Marca
        cmd.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Cell values come in as Object and each is sent as NVarChar of size 10, so prices, discounts
    ''' and ranges reach the procedure as text. SqlParameter sends at most Size characters, so
    ''' callers should keep each value within 10. Incrementar and Disminuir go as bits, and the
    ''' reader comes back typed as Object.
    ''' </summary>
    Public Function ActualizarImportacionPorMarcaYProveedor(ByVal BDD As String, ByVal SRV As String, ByVal Marca As Integer, ByVal Proveedor As Integer, ByVal Producto As Object, ByVal Nombre As Object, ByVal PrecioDeLista As Object, ByVal Descuento1 As Object, ByVal Descuento2 As Object, ByVal Descuento3 As Object, ByVal Descuento4 As Object, ByVal Descuento5 As Object, ByVal PrecioDeCosto As Object, ByVal Incrementar As Boolean, ByVal Disminuir As Boolean, ByVal RangoLD As Object, ByVal RangoND As Object, ByVal RangoLH As Object, ByVal RangoNH As Object)
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BDD : Server = SRV
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_ActualizarImportacionPorMarcaYProveedor")

        'define parámetros
        cmd.Parameters.Add("@Marca", SqlDbType.Int).Value = Marca
        cmd.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 10).Value = Producto
        cmd.Parameters.Add("@Nombre", SqlDbType.NVarChar, 10).Value = Nombre
        cmd.Parameters.Add("@PrecioDeLista", SqlDbType.NVarChar, 10).Value = PrecioDeLista
        cmd.Parameters.Add("@Descuento1", SqlDbType.NVarChar, 10).Value = Descuento1
        cmd.Parameters.Add("@Descuento2", SqlDbType.NVarChar, 10).Value = Descuento2
        cmd.Parameters.Add("@Descuento3", SqlDbType.NVarChar, 10).Value = Descuento3
        cmd.Parameters.Add("@Descuento4", SqlDbType.NVarChar, 10).Value = Descuento4
        cmd.Parameters.Add("@Descuento5", SqlDbType.NVarChar, 10).Value = Descuento5
        cmd.Parameters.Add("@PrecioDeCosto", SqlDbType.NVarChar, 10).Value = PrecioDeCosto
        cmd.Parameters.Add("@Incrementar", SqlDbType.Bit).Value = Incrementar
        cmd.Parameters.Add("@Disminuir", SqlDbType.Bit).Value = Disminuir
        cmd.Parameters.Add("@RangoLD", SqlDbType.NVarChar, 10).Value = RangoLD
        cmd.Parameters.Add("@RangoND", SqlDbType.NVarChar, 10).Value = RangoND
        cmd.Parameters.Add("@RangoLH", SqlDbType.NVarChar, 10).Value = RangoLH
        cmd.Parameters.Add("@RangoNH", SqlDbType.NVarChar, 10).Value = RangoNH

        AbrirConexion(cnn)
        ' The procedure is run through a reader even though it updates data, so the caller must
        ' still close the result to release the connection.
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Utilidad is a Decimal but is sent as Float, so the procedure receives a double-precision
    ''' value. As above, the reader is returned typed as Object.
    ''' </summary>
    Public Function ActualizarUtilidadPorMPyL(ByVal BDD As String, ByVal SRV As String, ByVal Marca As Integer, ByVal Proveedor As Integer, ByVal Lista As Integer, ByVal Utilidad As Decimal)
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BDD : Server = SRV
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_ActualizarUtilidadPorMPyL")

        'define parámetros
        cmd.Parameters.Add("@Marca", SqlDbType.Int).Value = Marca
        cmd.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        cmd.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista
        cmd.Parameters.Add("@Utilidad", SqlDbType.Float).Value = Utilidad

        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
