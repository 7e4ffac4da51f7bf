''' <summary>
''' Wraps the stored procedures for tax definitions and for taxes attached to a product and price
''' list, one method per procedure. Each returns a SqlDataReader opened with
''' CommandBehavior.CloseConnection, which the caller must close to release the connection.
''' Definition records are addressed by the integer Llave for lookup, rewrite and delete. Product
''' taxes are narrowed by Producto, then Lista, then TipoDeImpuesto, then Impuesto. Every method
''' writes the shared BaseDeDatos and Server values before preparing its connection, and
''' ConsultaDatosImpuestos points them at the SAT database instead of the caller's.
''' </summary>
Public Class clsMantImpuestos
    ''' <summary>
    ''' The optional TipoDeImpuesto is added as a Char(1) parameter whether or not the caller
    ''' supplies it.
    ''' </summary>
    Public Function ConsultaDatosImpuestos(ByVal BdD As String, ByVal Srvr As String, Optional ByVal TipoDeImpuesto As String = "") As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Empresa As Integer = 0
        cnn = Nothing : cmd = Nothing
        ' The BdD argument is not used here. The database is fixed to SAT and the connection comes
        ' from PrepararConexionSAT rather than PrepararConexion, so the lookup goes to that
        ' database whatever the caller passes. BaseDeDatos then stays SAT until another method
        ' overwrites it.
        BaseDeDatos = "SAT" : Server = Srvr
        PrepararConexionSAT(cnn) : PrepararComandoPA(cnn, cmd, "sp_ConsultaDatosImpuestos")

        'define parámetros
        cmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.Char, 1).Value = TipoDeImpuesto
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Looks up one definition by its Llave in the caller's database, unlike the list above.
    ''' </summary>
    Public Function ConsultaDatosImpuesto(ByVal BdD As String, ByVal Srvr As String, ByVal Llave As Integer) As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Empresa As Integer = 0
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_ConsultaDatosImpuesto")

        'define parámetros
        cmd.Parameters.Add("@Llave", SqlDbType.Int).Value = Llave
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Creates a definition without a Llave. RegrabarDatosImpuesto takes the same fields plus the
    ''' Llave of the record to rewrite.
    ''' </summary>
    Public Function GrabarDatosImpuesto(ByVal BdD As String, ByVal Srvr As String, ByVal TipoDeImpuesto As String, ByVal Impuesto As String, ByVal Descripcion As String, ByVal Porcentaje As Decimal, ByVal Usuario As Object, ByVal FechaDeActualizacion As Object) As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Empresa As Integer = 0
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_GrabarDatosImpuesto")

        'define parámetros
        cmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.Char, 1).Value = TipoDeImpuesto
        cmd.Parameters.Add("@Impuesto", SqlDbType.NVarChar, 50).Value = Impuesto
        cmd.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 50).Value = Descripcion
        ' Porcentaje is a Decimal sent as Float, so the procedure gets a double-precision number.
        cmd.Parameters.Add("@Porcentaje", SqlDbType.Float).Value = Porcentaje
        ' Usuario and FechaDeActualizacion arrive as Object and go into fixed-width Char
        ' parameters of 15 and 10. They are passed untyped and converted by the provider when the
        ' command runs.
        cmd.Parameters.Add("@Usuario", SqlDbType.Char, 15).Value = Usuario
        cmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeActualizacion
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Public Function RegrabarDatosImpuesto(ByVal BdD As String, ByVal Srvr As String, ByVal Llave As Integer, ByVal TipoDeImpuesto As String, ByVal Impuesto As String, ByVal Descripcion As String, ByVal Porcentaje As Decimal, ByVal Usuario As Object, ByVal FechaDeActualizacion As Object) As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Empresa As Integer = 0
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_RegrabarDatosImpuesto")

        'define parámetros
        cmd.Parameters.Add("@Llave", SqlDbType.Int).Value = Llave
        cmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.Char, 1).Value = TipoDeImpuesto
        cmd.Parameters.Add("@Impuesto", SqlDbType.NVarChar, 50).Value = Impuesto
        cmd.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 50).Value = Descripcion
        cmd.Parameters.Add("@Porcentaje", SqlDbType.Float).Value = Porcentaje
        cmd.Parameters.Add("@Usuario", SqlDbType.Char, 15).Value = Usuario
        cmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeActualizacion
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Deletes by Llave alone, and the result still comes back as a reader that must be closed to
    ''' free the connection.
    ''' </summary>
    Public Function BorrarDatosImpuesto(ByVal BdD As String, ByVal Srvr As String, ByVal Llave As Integer) As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Empresa As Integer = 0
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_BorrarDatosImpuesto")

        'define parámetros
        cmd.Parameters.Add("@Llave", SqlDbType.Int).Value = Llave
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Although named Registra, this calls sp_RegrabarImpuestosPorProdListaTDIeImpuesto. The Borrar
    ''' bit travels with the tax values, so the procedure receives both in one call.
    ''' </summary>
    Public Function RegistraImpuestosPorProdListaTDIeImpuesto(ByVal BdD As String, ByVal Srvr As String, ByVal Borrar As Boolean, ByVal Producto As String, ByVal Lista As Integer, ByVal TipoDeImpuesto As String, ByVal Impuesto As String, ByVal Tasa As Decimal, ByVal ImpuestoCalculado As Decimal, ByVal ImpuestoFijo As Decimal) As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Empresa As Integer = 0
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_RegrabarImpuestosPorProdListaTDIeImpuesto")

        'define parámetros
        cmd.Parameters.Add("@Borrar", SqlDbType.Bit).Value = Borrar
        cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        cmd.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista
        cmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.Char, 1).Value = TipoDeImpuesto
        cmd.Parameters.Add("@Impuesto", SqlDbType.NVarChar, 50).Value = Impuesto
        ' Tasa, ImpuestoCalculado and ImpuestoFijo are Decimals converted to Float for the call.
        cmd.Parameters.Add("@Tasa", SqlDbType.Float).Value = Tasa
        cmd.Parameters.Add("@ImpuestoCalculado", SqlDbType.Float).Value = ImpuestoCalculado
        cmd.Parameters.Add("@ImpuestoFijo", SqlDbType.Float).Value = ImpuestoFijo
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends Producto, Lista and Secuencia together with ClaveImpuesto as Char(3). Porcentaje here
    ''' is an Integer, unlike the Decimal in the definition methods, so a fractional percentage
    ''' cannot be passed through this method.
    ''' </summary>
    Public Function RegrabarImpuestosPorLDP(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String, ByVal Lista As Integer, ByVal Secuencia As Integer, ByVal TipoDeImpuesto As String, ByVal ClaveImpuesto As String, ByVal Impuesto As String, ByVal Porcentaje As Integer, ByVal Tasa As Decimal, ByVal ImpuestoCalculado As Decimal, ByVal ImpuestoFijo As Decimal) As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Empresa As Integer = 0
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_RegrabarImpuestosPorLDP")

        'define parámetros
        cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        cmd.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista
        cmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        cmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.Char, 1).Value = TipoDeImpuesto
        cmd.Parameters.Add("@ClaveImpuesto", SqlDbType.Char, 3).Value = ClaveImpuesto
        cmd.Parameters.Add("@Impuesto", SqlDbType.NVarChar, 50).Value = Impuesto
        cmd.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = Porcentaje
        cmd.Parameters.Add("@Tasa", SqlDbType.Float).Value = Tasa
        cmd.Parameters.Add("@ImpuestoCalculado", SqlDbType.Float).Value = ImpuestoCalculado
        cmd.Parameters.Add("@ImpuestoFijo", SqlDbType.Float).Value = ImpuestoFijo
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' The lookups narrow step by step: this one by Producto only, the next by Producto and Lista,
    ''' then by adding TipoDeImpuesto, then Impuesto.
    ''' </summary>
    Public Function ConsultaImpuestosPorProducto(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String) As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Empresa As Integer = 0
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_ConsultaImpuestosPorProducto")

        'define parámetros
        cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function ConsultaImpuestosPorProductoYLista(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String, ByVal Lista As Integer) As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Empresa As Integer = 0
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_ConsultaImpuestosPorProductoYLista")

        'define parámetros
        cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        cmd.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ConsultaImpuestosPorProdListaTDI(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String, ByVal Lista As Integer, ByVal TipoDeImpuesto As String) As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Empresa As Integer = 0
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_ConsultaImpuestosPorProdListaTDI")

        'define parámetros
        cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        cmd.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista
        ' TipoDeImpuesto is declared NVarChar(1) here and in the method below, while the write
        ' methods declare it Char(1). At most one character is sent either way.
        cmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function ConsultaImpuestosPorProdListaTDIeImpuesto(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String, ByVal Lista As Integer, ByVal TipoDeImpuesto As String, ByVal Impuesto As String) As SqlClient.SqlDataReader
        Dim cnn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Empresa As Integer = 0
        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, cmd, "sp_ConsultaImpuestosPorProdListaTDIeImpuesto")

        'define parámetros
        cmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        cmd.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista
        cmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        ' Impuesto narrows the lookup to a single tax name within the product, list and type. The
        ' reader comes back open, and the caller must close it to release the connection.
        cmd.Parameters.Add("@Impuesto", SqlDbType.NVarChar, 50).Value = Impuesto
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
