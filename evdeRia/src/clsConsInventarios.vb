' Wraps a set of stored-procedure queries about warehouse inventories, shelves and inventory
' products, and returns each result as an open SqlDataReader. Every method follows the same
' sequence. It stores the database and server arguments in the shared BaseDeDatos and Server
' values, lets PrepararConexion and PrepararComandoPA set up the connection and command, adds
' typed parameters, opens the connection with AbrirConexion and executes. Because each reader is
' created with CommandBehavior.CloseConnection, the connection stays open until the caller closes
' that reader.
Imports System.Data.SqlClient
Public Class clsConsInventarios


    ''' <summary>
    ''' Runs sp_ConsultaDatosInventariosDeAlmacen for one warehouse. Almacen is declared Long but
    ''' sent as SqlDbType.Int, so it must fit in 32 bits; a value such as 3000000000 fails when the
    ''' command executes.
    ''' </summary>
    Public Function ConsultaDatosInventariosDeAlmacen(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long) As SqlDataReader

        Dim CnxOrg As New SqlConnection
        Dim cmdOrg As New SqlCommand

        ' Both variables are cleared, so the objects used below are the ones the Preparar helpers
        ' leave in them, not the instances created on the declarations.
        CnxOrg = Nothing
        cmdOrg = Nothing

        ' BaseDeDatos and Server are shared values, not locals. Each call overwrites them with its
        ' own arguments before the connection is prepared, so no method relies on values left by
        ' an earlier call.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxOrg)
        PrepararComandoPA(CnxOrg, cmdOrg, "sp_ConsultaDatosInventariosDeAlmacen")

        cmdOrg.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' Opening comes last, after every parameter is in place, so the connection is open only
        ' from here until the returned reader is closed.
        AbrirConexion(CnxOrg)

        ' CloseConnection ties the connection to the reader: closing or disposing the returned
        ' reader closes the connection, and a caller that never does so leaves it open.
        Return cmdOrg.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Applies the same sequence with two keys. Both Long arguments go out as Int, with the same
    ''' 32-bit limit.
    ''' </summary>
    Public Function ConsultaDatosInventarioAplicado(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal Inventario As Long) As SqlDataReader

        Dim CnxOrg As New SqlConnection
        Dim cmdOrg As New SqlCommand

        CnxOrg = Nothing
        cmdOrg = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxOrg)
        PrepararComandoPA(CnxOrg, cmdOrg, "sp_DatosInventarioAplicado")

        cmdOrg.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdOrg.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario

        AbrirConexion(CnxOrg)

        Return cmdOrg.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Adds a shelf filter to the inventory-and-warehouse lookup.
    ''' </summary>
    Public Function ConsultaDatosInventarioParaAplicar(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal Inventario As Long, ByVal Anaquel As String) As SqlDataReader

        Dim CnxOrg As New SqlConnection
        Dim cmdOrg As New SqlCommand

        CnxOrg = Nothing
        cmdOrg = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxOrg)
        PrepararComandoPA(CnxOrg, cmdOrg, "sp_DatosInventarioParaAplicar")

        cmdOrg.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdOrg.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario
        ' Anaquel is sent as fixed-length Char(10), so a longer value is cut to its first 10
        ' characters before it reaches the procedure.
        cmdOrg.Parameters.Add("@Anaquel", SqlDbType.Char, 10).Value = Anaquel

        AbrirConexion(CnxOrg)

        Return cmdOrg.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Applies the same lookup without the shelf parameter, calling sp_DatosInventarioParaAplicar1
    ''' instead.
    ''' </summary>
    Public Function ConsultaDatosInventarioParaAplicar1(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal Inventario As Long) As SqlDataReader

        Dim CnxOrg As New SqlConnection
        Dim cmdOrg As New SqlCommand

        CnxOrg = Nothing
        cmdOrg = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxOrg)
        PrepararComandoPA(CnxOrg, cmdOrg, "sp_DatosInventarioParaAplicar1")

        cmdOrg.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdOrg.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario

        AbrirConexion(CnxOrg)

        Return cmdOrg.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Public Function ConsultaInventariosPorNumero(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long) As SqlDataReader

        Dim CnxOrg As New SqlConnection
        Dim cmdOrg As New SqlCommand

        CnxOrg = Nothing
        cmdOrg = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxOrg)
        PrepararComandoPA(CnxOrg, cmdOrg, "sp_InventarioPorNumero")

        ' Only the warehouse is passed. Any grouping or ordering by inventory number comes from
        ' the procedure, not from this code.
        cmdOrg.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        AbrirConexion(CnxOrg)

        Return cmdOrg.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Public Function ConsultaDatosProductosDeInventario(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal Inventario As Long) As SqlDataReader

        Dim CnxOrg As New SqlConnection
        Dim cmdOrg As New SqlCommand

        CnxOrg = Nothing
        cmdOrg = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxOrg)
        PrepararComandoPA(CnxOrg, cmdOrg, "sp_DatosProductosDeInventario")

        cmdOrg.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdOrg.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario

        AbrirConexion(CnxOrg)

        Return cmdOrg.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Keys products by warehouse and shelf rather than by inventory. Anaquel gets the same
    ''' Char(10) truncation as above.
    ''' </summary>
    Public Function ConsultaDatosProductosParaCaptura(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal Anaquel As String) As SqlDataReader

        Dim CnxOrg As New SqlConnection
        Dim cmdOrg As New SqlCommand

        CnxOrg = Nothing
        cmdOrg = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxOrg)
        PrepararComandoPA(CnxOrg, cmdOrg, "sp_DatosProductosParaCaptura")

        cmdOrg.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdOrg.Parameters.Add("@Anaquel", SqlDbType.Char, 10).Value = Anaquel

        AbrirConexion(CnxOrg)

        Return cmdOrg.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Public Function ConsultaAnaquelesPorAlmacen(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long) As SqlDataReader

        Dim CnxOrg As New SqlConnection
        Dim cmdOrg As New SqlCommand

        CnxOrg = Nothing
        cmdOrg = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxOrg)
        PrepararComandoPA(CnxOrg, cmdOrg, "sp_ConsultaAnaquelesPorAlmacen")

        cmdOrg.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        AbrirConexion(CnxOrg)

        Return cmdOrg.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Inventario is declared Integer here, unlike the Long used elsewhere, so an out-of-range
    ''' number is already rejected when Visual Basic converts it for this call.
    ''' </summary>
    Public Function ConsultaAnaquelesPorInventario(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal Inventario As Integer) As SqlDataReader

        Dim CnxOrg As New SqlConnection
        Dim cmdOrg As New SqlCommand

        CnxOrg = Nothing
        cmdOrg = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxOrg)
        PrepararComandoPA(CnxOrg, cmdOrg, "sp_ConsultaAnaquelesPorInventario")

        cmdOrg.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdOrg.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario

        AbrirConexion(CnxOrg)

        Return cmdOrg.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Public Function ConsultaInventariosPorAlmacen(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long) As SqlDataReader

        Dim CnxOrg As New SqlConnection
        Dim cmdOrg As New SqlCommand

        CnxOrg = Nothing
        cmdOrg = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxOrg)
        PrepararComandoPA(CnxOrg, cmdOrg, "sp_ConsultaInventariosPorAlmacen")

        cmdOrg.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        AbrirConexion(CnxOrg)

        Return cmdOrg.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Combines the warehouse-only query with an inventory filter. Inventario is again Integer,
    ''' while Almacen is Long sent as Int.
    ''' </summary>
    Public Function ConsultaInventariosPorAlmacenEInventario(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long,
                                                             ByVal Inventario As Integer) As SqlDataReader

        Dim CnxOrg As New SqlConnection
        Dim cmdOrg As New SqlCommand

        CnxOrg = Nothing
        cmdOrg = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxOrg)
        PrepararComandoPA(CnxOrg, cmdOrg, "sp_ConsultaInventariosPorAlmacenEInventario")

        cmdOrg.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmdOrg.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario

        AbrirConexion(CnxOrg)

        Return cmdOrg.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Follows the same sequence with differently named locals, adding a product key to warehouse
    ''' and inventory.
    ''' </summary>
    Public Function ConsultaDatosInventarioDetalle(ByVal BdD As String, ByVal Srvr As String,
                                                   ByVal Almacen As Long, ByVal Inventario As Long, ByVal Producto As String) As SqlDataReader

        Dim Cnx01 As New SqlConnection
        Dim cmd01 As New SqlCommand

        Cnx01 = Nothing
        cmd01 = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Cnx01)
        PrepararComandoPA(Cnx01, cmd01, "sp_ConsultaDatosInventarioDetalle")

        cmd01.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd01.Parameters.Add("@Inventario", SqlDbType.Int).Value = Inventario
        ' Producto travels as Char(50), so a product key longer than 50 characters is truncated to
        ' 50.
        cmd01.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto

        AbrirConexion(Cnx01)

        Return cmd01.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

End Class
