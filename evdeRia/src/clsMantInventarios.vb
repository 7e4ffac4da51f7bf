''' <summary>
''' Wraps stored procedures for inventory data behind methods that each take a database name and a
''' server, open a connection and return a live SqlDataReader. Every method follows the same order:
''' it stores BdD and Srvr in BaseDeDatos and Server, then calls PrepararConexion and
''' PrepararComandoPA with a procedure name. It then adds typed parameters, calls AbrirConexion and
''' executes. BaseDeDatos and Server are rewritten on every call, so they keep the values of the
''' most recent call. Each returned reader carries its connection through
''' CommandBehavior.CloseConnection, so the caller must close the reader to release that connection.
''' </summary>
Public Class clsMantInventarios


    ''' <summary>
    ''' Runs sp_ConsecutivoInventarios for the given Almacen; the columns and rows in the returned
    ''' reader are decided by the procedure, not by this code.
    ''' </summary>
    Public Function ConsecutivoInventarios(ByVal BdD As String, ByVal Srvr As String,
                                        ByVal Almacen As Integer) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        ' oConn and oCmd are Nothing when handed on below, so the Parameters.Add calls only work
        ' if PrepararComandoPA leaves oCmd assigned to a command.
        oConn = Nothing
        oCmd = Nothing

        ' Stored before PrepararConexion is called, so the connection is prepared after this
        ' call's database and server are in place.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ConsecutivoInventarios")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        ' The connection is opened only after every parameter is added, and ExecuteReader needs it
        ' open.
        AbrirConexion(oConn)

        ' CloseConnection ties the connection's lifetime to the reader: closing the reader closes
        ' oConn, and a reader left open keeps its connection open.
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves the header of a new inventory through sp_GrabarUnNuevoInventario; several arguments
    ''' are typed Object, and the lines below decide how each one becomes text or DBNull.
    ''' </summary>
    Public Function GrabarNuevoInventario(ByVal BdD As String, ByVal Srvr As String,
                                        ByVal Almacen As Integer, ByVal Inventario As Integer, ByVal Descripcion As Object,
                                        ByVal InventarioInicial As Object, ByVal PeriodoInicial As Object, ByVal PeriodoFinal As Object,
                                        ByVal FechaDeApertura As DateTime, ByVal InventarioAplicado As Boolean,
                                        ByVal FechaDeInventarioAplicado As Object, ByVal QuienAplico As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarUnNuevoInventario")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario
        ' Descripcion passes through oProcGenerales.ValidaNulosCampoA before it fills the
        ' 255-character field; QuienAplico at the end gets the same treatment.
        oCmd.Parameters.Add("@Descripcion", SqlDbType.Char, 255).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        ' The InventarioInicial argument fills @TipoDeInventario, a single character, and is sent
        ' without conversion.
        oCmd.Parameters.Add("@TipoDeInventario", SqlDbType.Char, 1).Value = InventarioInicial

        ' Dates travel as text: "yyyy-MM-dd" gives four year digits, two month digits, two day
        ' digits and two hyphens, exactly the 10 characters the parameter holds.
        oCmd.Parameters.Add("@PeriodoInicial", SqlDbType.Char, 10).Value = Format(PeriodoInicial, "yyyy-MM-dd")
        oCmd.Parameters.Add("@PeriodoFinal", SqlDbType.Char, 10).Value = Format(PeriodoFinal, "yyyy-MM-dd")

        ' One DateTime feeds two parameters: the date part goes to @FechaDeApertura, and the
        ' 24-hour "HH:mm:ss" time goes to @HoraDeApertura, so 2:05:09 PM becomes "14:05:09", 8
        ' characters.
        oCmd.Parameters.Add("@FechaDeApertura", SqlDbType.Char, 10).Value = Format(FechaDeApertura, "yyyy-MM-dd")
        oCmd.Parameters.Add("@HoraDeApertura", SqlDbType.Char, 8).Value = Format(FechaDeApertura, "HH:mm:ss")

        oCmd.Parameters.Add("@InventarioAplicado", SqlDbType.Bit).Value = InventarioAplicado
        ' When FechaDeInventarioAplicado is not a date, IsDate returns False and both this
        ' parameter and the time parameter below get DBNull instead of text; a date value is split
        ' into date and time the same way as FechaDeApertura.
        oCmd.Parameters.Add("@FechaDeInventarioAplicado", SqlDbType.Char, 10).Value = IIf((IsDate(FechaDeInventarioAplicado)), Format(FechaDeInventarioAplicado, "yyyy-MM-dd"), System.DBNull.Value)
        oCmd.Parameters.Add("@HoraDeInventarioAplicado", SqlDbType.Char, 8).Value = IIf((IsDate(FechaDeInventarioAplicado)), Format(FechaDeInventarioAplicado, "HH:mm:ss"), System.DBNull.Value)
        oCmd.Parameters.Add("@QuienAPlico", SqlDbType.Char, 15).Value = oProcGenerales.ValidaNulosCampoA(QuienAplico, True)

        AbrirConexion(oConn)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Writes one product line of an inventory, identified here by Almacen, Inventario, Anaquel and
    ''' Producto, together with Existencia, InventarioFisico, ValorUnitario and CostoInicial.
    ''' </summary>
    Public Function GrabarInventarioDetalle(ByVal BdD As String, ByVal Srvr As String,
                                        ByVal Almacen As Integer, ByVal Inventario As Integer, ByVal Anaquel As Object, ByVal Producto As String,
                                        ByVal Existencia As Decimal, ByVal InventarioFisico As Decimal,
                                        ByVal ValorUnitario As Decimal, ByVal CostoInicial As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarInventarioDetalle")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario
        ' Anaquel is typed Object and goes in without conversion, unlike Descripcion in
        ' GrabarNuevoInventario.
        oCmd.Parameters.Add("@Anaquel", SqlDbType.Char, 10).Value = Anaquel
        oCmd.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto
        ' The Decimal amounts go out as SqlDbType.Float, a double-precision type, so a value such
        ' as 0.1 arrives as the nearest binary fraction rather than an exact decimal.
        oCmd.Parameters.Add("@Existencia", SqlDbType.Float).Value = Existencia
        oCmd.Parameters.Add("@InventarioFisico", SqlDbType.Float).Value = InventarioFisico
        oCmd.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = ValorUnitario
        oCmd.Parameters.Add("@CostoInicial", SqlDbType.Float).Value = CostoInicial

        AbrirConexion(oConn)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Same shape as GrabarInventarioDetalle, but it sends a single count, Conteo1, to
    ''' sp_GrabarConteo1 in place of Existencia and InventarioFisico.
    ''' </summary>
    Public Function GrabarConteo1(ByVal BdD As String, ByVal Srvr As String,
                                        ByVal Almacen As Integer, ByVal Inventario As Integer, ByVal Anaquel As Object, ByVal Producto As String,
                                        ByVal Conteo1 As Decimal,
                                        ByVal ValorUnitario As Decimal, ByVal CostoInicial As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarConteo1")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario
        oCmd.Parameters.Add("@Anaquel", SqlDbType.Char, 10).Value = Anaquel
        oCmd.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto
        oCmd.Parameters.Add("@Conteo1", SqlDbType.Float).Value = Conteo1
        oCmd.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = ValorUnitario
        oCmd.Parameters.Add("@CostoInicial", SqlDbType.Float).Value = CostoInicial

        AbrirConexion(oConn)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function GrabarConteo2(ByVal BdD As String, ByVal Srvr As String,
                                        ByVal Almacen As Integer, ByVal Inventario As Integer, ByVal Anaquel As Object, ByVal Producto As String,
                                        ByVal Conteo2 As Decimal,
                                        ByVal ValorUnitario As Decimal, ByVal CostoInicial As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_GrabarConteo2")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario
        oCmd.Parameters.Add("@Anaquel", SqlDbType.Char, 10).Value = Anaquel
        oCmd.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto
        oCmd.Parameters.Add("@Conteo2", SqlDbType.Float).Value = Conteo2
        oCmd.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = ValorUnitario
        oCmd.Parameters.Add("@CostoInicial", SqlDbType.Float).Value = CostoInicial

        AbrirConexion(oConn)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Takes exactly the parameters of GrabarInventarioDetalle and differs only in the procedure it
    ''' calls, sp_RegrabarInventarioDetalle; what separates a save from a resave lies in the
    ''' procedures.
    ''' </summary>
    Public Function RegrabarInventarioDetalle(ByVal BdD As String, ByVal Srvr As String,
                                        ByVal Almacen As Integer, ByVal Inventario As Integer, ByVal Anaquel As Object, ByVal Producto As String,
                                        ByVal Existencia As Decimal, ByVal InventarioFisico As Decimal,
                                        ByVal ValorUnitario As Decimal, ByVal CostoInicial As Decimal) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarInventarioDetalle")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario
        oCmd.Parameters.Add("@Anaquel", SqlDbType.Char, 10).Value = Anaquel
        oCmd.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto
        oCmd.Parameters.Add("@Existencia", SqlDbType.Float).Value = Existencia
        oCmd.Parameters.Add("@InventarioFisico", SqlDbType.Float).Value = InventarioFisico
        oCmd.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = ValorUnitario
        oCmd.Parameters.Add("@CostoInicial", SqlDbType.Float).Value = CostoInicial

        AbrirConexion(oConn)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends one Producto's Existencia for an Almacen to sp_RegrabarExistencia, along with Usuario
    ''' and FechaDeActualizacion.
    ''' </summary>
    Public Function RegrabarExistencia(ByVal BdD As String, ByVal Srvr As String,
                                        ByVal Almacen As Integer, ByVal Producto As String,
                                        ByVal Existencia As Decimal, ByVal Usuario As Object,
    ByVal FechaDeActualizacion As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarExistencia")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto
        oCmd.Parameters.Add("@Existencia", SqlDbType.Float).Value = Existencia
        ' Usuario and FechaDeActualizacion are passed as given, without ValidaNulosCampoA or
        ' Format, so the caller must supply text that fits 15 and 10 characters.
        oCmd.Parameters.Add("@Usuario", SqlDbType.Char, 15).Value = Usuario
        oCmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeActualizacion

        AbrirConexion(oConn)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Marks an inventory as applied. Unlike in GrabarNuevoInventario, the date here is a DateTime,
    ''' so there is no IsDate check and the date and time parameters always carry text.
    ''' </summary>
    Public Function RegrabarInventarioAplicado(ByVal BdD As String, ByVal Srvr As String,
                                        ByVal Almacen As Integer, ByVal Inventario As Integer,
                                        ByVal InventarioAplicado As Boolean, ByVal FechaDeInventarioAplicado As DateTime,
                                        ByVal QuienAplico As Object) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_RegrabarInventarioAplicado")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario
        oCmd.Parameters.Add("@InventarioAplicado", SqlDbType.Bit).Value = InventarioAplicado
        oCmd.Parameters.Add("@FechaDeInventarioAplicado", SqlDbType.Char, 10).Value = Format(FechaDeInventarioAplicado, "yyyy-MM-dd")
        oCmd.Parameters.Add("@HoraDeInventarioAplicado", SqlDbType.Char, 8).Value = Format(FechaDeInventarioAplicado, "HH:mm:ss")
        ' QuienAplico goes in as given here, whereas GrabarNuevoInventario first passes it through
        ' ValidaNulosCampoA.
        oCmd.Parameters.Add("@QuienAplico", SqlDbType.Char, 15).Value = QuienAplico

        AbrirConexion(oConn)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Calls sp_BorrarInventario for one Almacen and Inventario pair; which rows are removed is up
    ''' to the procedure.
    ''' </summary>
    Public Function BorrarInventario(ByVal BdD As String, ByVal Srvr As String,
                                        ByVal Almacen As Integer, ByVal Inventario As Integer) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_BorrarInventario")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario

        AbrirConexion(oConn)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Calls sp_BorrarProductoDeInventario for one product line, identified by Almacen, Inventario,
    ''' Anaquel and Producto.
    ''' </summary>
    Public Function BorrarProductoDeInventario(ByVal BdD As String, ByVal Srvr As String,
                                        ByVal Almacen As Integer, ByVal Inventario As Integer,
                                        ByVal Anaquel As String, ByVal Producto As String) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_BorrarProductoDeInventario")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario
        ' Anaquel and Producto are sent as NVarChar here, with Anaquel up to 15 characters, while
        ' the save methods send Anaquel as Char of 10.
        oCmd.Parameters.Add("@Anaquel", SqlDbType.NVarChar, 15).Value = Anaquel
        oCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto

        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Queries sp_ProductoPorInventarioInicial for one Producto in one Almacen; no Inventario
    ''' number is passed, so this call does not name an inventory.
    ''' </summary>
    Public Function ProductoPorInventarioInicial(ByVal BdD As String, ByVal Srvr As String,
                                        ByVal Almacen As Integer, ByVal Producto As String) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim oCmd As New SqlClient.SqlCommand
        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, oCmd, "sp_ProductoPorInventarioInicial")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto

        AbrirConexion(oConn)
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
