''' <summary>
''' Returns open SqlDataReaders over nine stored procedures named sp_Ticket..., one per method.
''' Every method repeats the same sequence: store BdD and Srvr in BaseDeDatos and Server, call
''' PrepararConexion, build a stored-procedure command with PrepararComandoPA, add typed parameters,
''' open the connection with AbrirConexion and execute. Most methods are keyed by Almacen, Caja and
''' Operacion; DatosTicketEncabezado and DatosTicketLeyenda take Caja plus one other integer. Each
''' returned reader belongs to the caller, who must close it to release its connection.
''' </summary>
Public Class clsDatosTicket
    ''' <summary>
    ''' Takes Caja and Membrete instead of the Almacen, Caja and Operacion triple that most other
    ''' methods here use.
    ''' </summary>
    Public Function DatosTicketEncabezado(ByVal BdD As String, ByVal Srvr As String, _
                                          ByVal Caja As Integer, ByVal Membrete As Integer) As SqlClient.SqlDataReader
        Dim DtsConexion As New SqlClient.SqlConnection
        Dim DtsComando As New SqlClient.SqlCommand

        ' Both variables are cleared right after construction, and nothing else in this method
        ' assigns them, so from here on they can refer to objects only through the helper calls
        ' below.
        DtsConexion = Nothing
        DtsComando = Nothing

        ' BaseDeDatos and Server are not declared in this class, so these assignments overwrite
        ' values held outside the call; they are set before PrepararConexion runs, and they keep
        ' these values after the method returns.
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(DtsConexion)
        ' The procedure name passed here selects which result set comes back; the parameters added
        ' next must match its declaration by name and type.
        PrepararComandoPA(DtsConexion, DtsComando, "sp_TicketEncabezado")
        ' Both keys are sent as SqlDbType.Int, matching the Integer arguments.
        DtsComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        DtsComando.Parameters.Add("@Membrete", SqlDbType.Int).Value = Membrete
        ' The connection is opened only after the command and its parameters are fully built,
        ' immediately before execution.
        AbrirConexion(DtsConexion)
        ' With CommandBehavior.CloseConnection, closing the returned reader also closes
        ' DtsConexion; the method leaves the connection open, so it stays open until the caller
        ' closes the reader.
        Return DtsComando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Same sequence as DatosTicketEncabezado against sp_TicketCajero, keyed by Almacen, Caja and
    ''' Operacion.
    ''' </summary>
    Public Function DatosTicketCajero(ByVal BdD As String, ByVal Srvr As String, _
                                         ByVal Almacen As Integer, ByVal Caja As Integer, _
                                         ByVal Operacion As Int64) As SqlClient.SqlDataReader
        Dim DtsConexion As New SqlClient.SqlConnection
        Dim DtsComando As New SqlClient.SqlCommand

        DtsConexion = Nothing
        DtsComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(DtsConexion)
        PrepararComandoPA(DtsConexion, DtsComando, "sp_TicketCajero")
        DtsComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        DtsComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' BigInt carries the full Int64 range of Operacion; for example 3,000,000,000 fits here
        ' although it exceeds the Int limit of 2,147,483,647.
        DtsComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(DtsConexion)
        Return DtsComando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Same sequence against sp_TicketVendedorVenta, with the same three keys and types as
    ''' DatosTicketCajero.
    ''' </summary>
    Public Function DatosTicketVendedor(ByVal BdD As String, ByVal Srvr As String, _
                                        ByVal Almacen As Integer, ByVal Caja As Integer, _
                                        ByVal Operacion As Int64) As SqlClient.SqlDataReader
        Dim DtsConexion As New SqlClient.SqlConnection
        Dim DtsComando As New SqlClient.SqlCommand

        DtsConexion = Nothing
        DtsComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(DtsConexion)
        PrepararComandoPA(DtsConexion, DtsComando, "sp_TicketVendedorVenta")
        DtsComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        DtsComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        DtsComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(DtsConexion)
        Return DtsComando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Same sequence against sp_TicketProductosVenta; the reader may return several rows, and the
    ''' caller reads them until Read returns False.
    ''' </summary>
    Public Function DatosTicketProductos(ByVal BdD As String, ByVal Srvr As String, _
                                         ByVal Almacen As Integer, ByVal Caja As Integer, _
                                         ByVal Operacion As Int64) As SqlClient.SqlDataReader
        Dim DtsConexion As New SqlClient.SqlConnection
        Dim DtsComando As New SqlClient.SqlCommand

        DtsConexion = Nothing
        DtsComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(DtsConexion)
        PrepararComandoPA(DtsConexion, DtsComando, "sp_TicketProductosVenta")
        DtsComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        DtsComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        DtsComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(DtsConexion)
        Return DtsComando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Same sequence against sp_TicketTotalesVenta, keyed like the other per-operation methods.
    ''' </summary>
    Public Function DatosTicketTotales(ByVal BdD As String, ByVal Srvr As String, _
                                         ByVal Almacen As Integer, ByVal Caja As Integer, _
                                         ByVal Operacion As Int64) As SqlClient.SqlDataReader
        Dim DtsConexion As New SqlClient.SqlConnection
        Dim DtsComando As New SqlClient.SqlCommand

        DtsConexion = Nothing
        DtsComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(DtsConexion)
        PrepararComandoPA(DtsConexion, DtsComando, "sp_TicketTotalesVenta")
        DtsComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        DtsComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        DtsComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(DtsConexion)
        Return DtsComando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Same sequence against sp_TicketTotalesCantidadDeProductos, keyed like the other
    ''' per-operation methods.
    ''' </summary>
    Public Function DatosTicketTotalesCantidadDeProducto(ByVal BdD As String, ByVal Srvr As String, _
                                         ByVal Almacen As Integer, ByVal Caja As Integer, _
                                         ByVal Operacion As Int64) As SqlClient.SqlDataReader
        Dim DtsConexion As New SqlClient.SqlConnection
        Dim DtsComando As New SqlClient.SqlCommand

        DtsConexion = Nothing
        DtsComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(DtsConexion)
        PrepararComandoPA(DtsConexion, DtsComando, "sp_TicketTotalesCantidadDeProductos")
        DtsComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        DtsComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        DtsComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(DtsConexion)
        Return DtsComando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Same sequence against sp_TicketFormaDePago, keyed like the other per-operation methods.
    ''' </summary>
    Public Function DatosTicketFormaDePago(ByVal BdD As String, ByVal Srvr As String, _
                                         ByVal Almacen As Integer, ByVal Caja As Integer, _
                                         ByVal Operacion As Int64) As SqlClient.SqlDataReader
        Dim DtsConexion As New SqlClient.SqlConnection
        Dim DtsComando As New SqlClient.SqlCommand

        DtsConexion = Nothing
        DtsComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(DtsConexion)
        PrepararComandoPA(DtsConexion, DtsComando, "sp_TicketFormaDePago")
        DtsComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        DtsComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        DtsComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(DtsConexion)
        Return DtsComando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Same sequence against sp_TicketClienteVenta, keyed like the other per-operation methods.
    ''' </summary>
    Public Function DatosTicketCliente(ByVal BdD As String, ByVal Srvr As String, _
                                         ByVal Almacen As Integer, ByVal Caja As Integer, _
                                         ByVal Operacion As Int64) As SqlClient.SqlDataReader
        Dim DtsConexion As New SqlClient.SqlConnection
        Dim DtsComando As New SqlClient.SqlCommand

        DtsConexion = Nothing
        DtsComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(DtsConexion)
        PrepararComandoPA(DtsConexion, DtsComando, "sp_TicketClienteVenta")
        DtsComando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        DtsComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        DtsComando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        AbrirConexion(DtsConexion)
        Return DtsComando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Takes Caja and Leyenda, the same shape as DatosTicketEncabezado, and runs sp_TicketLeyenda.
    ''' </summary>
    Public Function DatosTicketLeyenda(ByVal BdD As String, ByVal Srvr As String, _
                                       ByVal Caja As Integer, ByVal Leyenda As Integer) As SqlClient.SqlDataReader
        Dim DtsConexion As New SqlClient.SqlConnection
        Dim DtsComando As New SqlClient.SqlCommand

        DtsConexion = Nothing
        DtsComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(DtsConexion)
        PrepararComandoPA(DtsConexion, DtsComando, "sp_TicketLeyenda")
        DtsComando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        DtsComando.Parameters.Add("@Leyenda", SqlDbType.Int).Value = Leyenda
        AbrirConexion(DtsConexion)
        Return DtsComando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
End Class
