' Sends kardex data to SQL Server stored procedures, one procedure per public method, and returns
' each result as an open SqlDataReader. Every method follows the same order: it copies the
' database and server names into BaseDeDatos and Server, builds the connection and the
' stored-procedure command through PrepararConexion and PrepararComandoPA, adds typed parameters,
' opens the connection with AbrirConexion, and executes. BaseDeDatos and Server are not declared
' in this class, so they are state shared with the rest of the program, and each call overwrites
' them. The class holds no fields of its own, so its methods do not depend on the order in which
' they are called.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Public Class clsMantKardex
    ''' <summary>
    ''' Returns the entry for one warehouse, product and consecutive number. The caller owns the
    ''' reader. ExecuteReader is called with CommandBehavior.CloseConnection, so closing the reader
    ''' also closes the connection.
    ''' </summary>
    Public Function ConsultaDatosKardexPorProductoYConsecutivo(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String, ByVal Consecutivo As Integer) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        _Conexion = Nothing
        _Comando = Nothing

        ' These are assigned before the connection is prepared. Because they live outside this
        ' class, the values remain after the method returns and are replaced by the next method
        ' that sets them.
        BaseDeDatos = BdD
        Server = Srvr

        ' Both variables are Nothing at this point. The parameter lines below dereference
        ' _Comando, so these two calls must leave real objects in the variables, or the first
        ' Parameters.Add throws NullReferenceException.
        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_DatosKardexPorProductoYConsecutivo")
        ' The procedure receives its parameters by name, so each name and type here must match the
        ' declaration of sp_DatosKardexPorProductoYConsecutivo, or the call fails with a
        ' SqlException when ExecuteReader runs.
        _Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' Size 50 caps the product code. A longer string is cut to its first 50 characters when
        ' sent, so two codes that differ only after character 50 reach the procedure as the same
        ' value.
        _Comando.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        _Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(_Conexion)
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' The key here is only warehouse and product, with no consecutive number, so the procedure can
    ''' return zero, one or many rows. The caller loops on Read until it returns False, then closes
    ''' the reader, which also closes the connection.
    ''' </summary>
    Public Function ConsultaDatosKardexPorProducto(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_DatosKardexPorProducto")
        _Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        _Comando.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        AbrirConexion(_Conexion)
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Sends a complete kardex row to sp_RegrabarDatosKardex, keyed by Almacen, Producto,
    ''' Consecutivo and Secuencia. This method neither computes nor checks the quantities and
    ''' values, so whatever totals the caller passes are sent as given. Unlike GrabarDatosKardex, it
    ''' takes no ExistenciasE value.
    ''' </summary>
    Public Function RegrabarDatosKardex(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal TipoDeRegistro As Object, ByVal Fecha As Object, ByVal Hora As Object, ByVal Detalle As String, ByVal EntradasCantidad As Decimal, ByVal EntradasVU As Decimal, ByVal EntradasVT As Decimal, ByVal SalidasCantidad As Decimal, ByVal SalidasVU As Decimal, ByVal SalidasVT As Decimal, ByVal ExistenciasCantidad As Decimal, ByVal ExistenciasVU As Decimal, ByVal ExistenciasVT As Decimal, ByVal Ajuste As Decimal, ByVal Proveedor As Object, ByVal Cliente As Object, ByVal FacturaC As Object, ByVal LetraFoNC As Object, ByVal FacturaV As Object, ByVal LetraFoNV As Object, ByVal AlmacenV As Object, ByVal CajaV As Object, ByVal OperacionV As Object) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(_Conexion)
        ' RegrabarDatosKardex
        PrepararComandoPA(_Conexion, _Comando, "sp_RegrabarDatosKardex")
        _Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        _Comando.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        _Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        _Comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' TipoDeRegistro, Fecha, Hora and the reference fields from Proveedor onward are typed
        ' Object. A caller can pass DBNull.Value to send SQL NULL, while a Value left as Nothing
        ' means the parameter is treated as not supplied. With Option Strict Off, other types are
        ' converted only when the command runs, so text such as "abc" bound to an Int parameter
        ' fails at ExecuteReader.
        _Comando.Parameters.Add("@TipoDeRegistro", SqlDbType.NVarChar, 2).Value = TipoDeRegistro
        ' Char is fixed-length. With Size 10, a shorter string is padded with trailing spaces and
        ' a longer one is cut to 10 characters, so the caller must already supply the date as the
        ' exact text expected.
        _Comando.Parameters.Add("@Fecha", SqlDbType.Char, 10).Value = Fecha
        ' Size 8 fits a time written as hh:mm:ss (2+1+2+1+2 = 8 characters). Fractions of a second
        ' added after that are cut off.
        _Comando.Parameters.Add("@Hora", SqlDbType.Char, 8).Value = Hora
        _Comando.Parameters.Add("@Detalle", SqlDbType.NVarChar, 150).Value = Detalle
        ' The Decimal arguments are sent as SqlDbType.Float, an 8-byte floating-point value, so
        ' they become Double. A fraction such as 0.1 has no exact binary form and arrives as the
        ' nearest Double, and digits beyond roughly 15 to 17 significant places are lost.
        _Comando.Parameters.Add("@EntradasCantidad", SqlDbType.Float).Value = EntradasCantidad
        _Comando.Parameters.Add("@EntradasVU", SqlDbType.Float).Value = EntradasVU
        _Comando.Parameters.Add("@EntradasVT", SqlDbType.Float).Value = EntradasVT
        _Comando.Parameters.Add("@SalidasCantidad", SqlDbType.Float).Value = SalidasCantidad
        _Comando.Parameters.Add("@SalidasVU", SqlDbType.Float).Value = SalidasVU
        _Comando.Parameters.Add("@SalidasVT", SqlDbType.Float).Value = SalidasVT
        _Comando.Parameters.Add("@ExistenciasCantidad", SqlDbType.Float).Value = ExistenciasCantidad
        _Comando.Parameters.Add("@ExistenciasVU", SqlDbType.Float).Value = ExistenciasVU
        _Comando.Parameters.Add("@ExistenciasVT", SqlDbType.Float).Value = ExistenciasVT
        _Comando.Parameters.Add("@Ajuste", SqlDbType.Float).Value = Ajuste
        ' Proveedor and the fields after it are bound exactly as received.
        ' GrabarMovimientoDeKardex, by contrast, passes its matching fields through oProcGenerales
        ' first.
        _Comando.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        _Comando.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        _Comando.Parameters.Add("@FacturaC", SqlDbType.Int).Value = FacturaC
        _Comando.Parameters.Add("@LetraFoNC", SqlDbType.NVarChar, 2).Value = LetraFoNC
        _Comando.Parameters.Add("@FacturaV", SqlDbType.Int).Value = FacturaV
        _Comando.Parameters.Add("@LetraFoNV", SqlDbType.NVarChar, 2).Value = LetraFoNV
        _Comando.Parameters.Add("@AlmacenV", SqlDbType.Int).Value = AlmacenV
        _Comando.Parameters.Add("@CajaV", SqlDbType.Int).Value = CajaV
        _Comando.Parameters.Add("@OperacionV", SqlDbType.Int).Value = OperacionV
        AbrirConexion(_Conexion)
        ' A write procedure may return no rows, in which case Read returns False at once. The
        ' reader must still be closed to release the connection.
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Uses the same three keys, with the same names and types, as
    ''' ConsultaDatosKardexPorProductoYConsecutivo. Values that find a row there therefore address
    ''' the same row in sp_BorrarDatosKardex.
    ''' </summary>
    Public Function BorrarDatosKardex(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String, ByVal Consecutivo As Integer) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_BorrarDatosKardex")
        _Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        _Comando.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        _Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(_Conexion)
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    Public Function GrabarDatosKardex(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, ByVal TipoDeRegistro As Object, ByVal Fecha As Object, ByVal Hora As Object, ByVal Detalle As String, ByVal EntradasCantidad As Decimal, ByVal EntradasVU As Decimal, ByVal EntradasVT As Decimal, ByVal SalidasCantidad As Decimal, ByVal SalidasVU As Decimal, ByVal SalidasVT As Decimal, ByVal ExistenciasCantidad As Decimal, ByVal ExistenciasE As Decimal, ByVal ExistenciasVU As Decimal, ByVal ExistenciasVT As Decimal, ByVal Ajuste As Decimal, ByVal Proveedor As Object, ByVal Cliente As Object, ByVal FacturaC As Object, ByVal LetraFoNC As Object, ByVal FacturaV As Object, ByVal LetraFoNV As Object, ByVal AlmacenV As Object, ByVal CajaV As Object, ByVal OperacionV As Object) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_GrabarDatosKardex")
        _Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        _Comando.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        _Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        _Comando.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        _Comando.Parameters.Add("@TipoDeRegistro", SqlDbType.NVarChar, 2).Value = TipoDeRegistro
        _Comando.Parameters.Add("@Fecha", SqlDbType.Char, 10).Value = Fecha
        _Comando.Parameters.Add("@Hora", SqlDbType.Char, 8).Value = Hora
        _Comando.Parameters.Add("@Detalle", SqlDbType.NVarChar, 150).Value = Detalle
        _Comando.Parameters.Add("@EntradasCantidad", SqlDbType.Float).Value = EntradasCantidad
        _Comando.Parameters.Add("@EntradasVU", SqlDbType.Float).Value = EntradasVU
        _Comando.Parameters.Add("@EntradasVT", SqlDbType.Float).Value = EntradasVT
        _Comando.Parameters.Add("@SalidasCantidad", SqlDbType.Float).Value = SalidasCantidad
        _Comando.Parameters.Add("@SalidasVU", SqlDbType.Float).Value = SalidasVU
        _Comando.Parameters.Add("@SalidasVT", SqlDbType.Float).Value = SalidasVT
        _Comando.Parameters.Add("@ExistenciasCantidad", SqlDbType.Float).Value = ExistenciasCantidad
        _Comando.Parameters.Add("@ExistenciasE", SqlDbType.Float).Value = ExistenciasE
        _Comando.Parameters.Add("@ExistenciasVU", SqlDbType.Float).Value = ExistenciasVU
        _Comando.Parameters.Add("@ExistenciasVT", SqlDbType.Float).Value = ExistenciasVT
        _Comando.Parameters.Add("@Ajuste", SqlDbType.Float).Value = Ajuste
        _Comando.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        _Comando.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        _Comando.Parameters.Add("@FacturaC", SqlDbType.Int).Value = FacturaC
        _Comando.Parameters.Add("@LetraFoNC", SqlDbType.NVarChar, 2).Value = LetraFoNC
        _Comando.Parameters.Add("@FacturaV", SqlDbType.Int).Value = FacturaV
        _Comando.Parameters.Add("@LetraFoNV", SqlDbType.NVarChar, 2).Value = LetraFoNV
        _Comando.Parameters.Add("@AlmacenV", SqlDbType.Int).Value = AlmacenV
        _Comando.Parameters.Add("@CajaV", SqlDbType.Int).Value = CajaV
        _Comando.Parameters.Add("@OperacionV", SqlDbType.Int).Value = OperacionV
        AbrirConexion(_Conexion)
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Records a single movement rather than a full row. It sends one Cantidad, ValorUnitario and
    ''' ValorTotal together with TipoDeMovimiento, and passes no Entradas, Salidas or Existencias
    ''' columns. It also uses a single Factura and LetraFoN pair instead of the C and V pairs.
    ''' </summary>
    Public Function GrabarMovimientoDeKardex(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String, ByVal TipoDeRegistro As Object, ByVal FechaDeMovimiento As Object, ByVal HoraDeMovimiento As Object, ByVal Detalle As String, ByVal Cantidad As Decimal, ByVal ValorUnitario As Decimal, ByVal ValorTotal As Decimal, ByVal TipoDeMovimiento As String, ByVal Proveedor As Object, ByVal Cliente As Object, ByVal Factura As Object, ByVal LetraFoN As Object, ByVal AlmacenV As Object, ByVal CajaV As Object, ByVal OperacionV As Object) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_GrabarMovimientoDeKardex")
        _Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        _Comando.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        _Comando.Parameters.Add("@TipoDeRegistro", SqlDbType.NVarChar, 2).Value = TipoDeRegistro
        _Comando.Parameters.Add("@FechaDeMovimiento", SqlDbType.Char, 10).Value = FechaDeMovimiento
        _Comando.Parameters.Add("@HoraDeMovimiento", SqlDbType.Char, 8).Value = HoraDeMovimiento
        _Comando.Parameters.Add("@Detalle", SqlDbType.NVarChar, 150).Value = Detalle
        _Comando.Parameters.Add("@Cantidad", SqlDbType.Float).Value = Cantidad
        _Comando.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = ValorUnitario
        _Comando.Parameters.Add("@ValorTotal", SqlDbType.Float).Value = ValorTotal
        ' TipoDeMovimiento is a String bound as Char with Size 1, so only its first character is
        ' sent. For example, "ES" would arrive as "E".
        _Comando.Parameters.Add("@TipoDeMovimiento", SqlDbType.Char, 1).Value = TipoDeMovimiento
        ' Only this method runs its optional references through oProcGenerales before binding
        ' them: ValidaNulosCampoN for the Int parameters and ValidaNulosCampoA for the NVarChar
        ' one, each called with True. Whatever those helpers return for empty input is what
        ' reaches the procedure.
        _Comando.Parameters.Add("@Proveedor", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Proveedor, True)
        _Comando.Parameters.Add("@Cliente", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Cliente, True)
        _Comando.Parameters.Add("@Factura", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Factura, True)
        _Comando.Parameters.Add("@LetraFoN", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(LetraFoN, True)
        _Comando.Parameters.Add("@AlmacenV", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(AlmacenV, True)
        _Comando.Parameters.Add("@CajaV", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(CajaV, True)
        _Comando.Parameters.Add("@OperacionV", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(OperacionV, True)
        AbrirConexion(_Conexion)
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    Public Function GrabarMovimientoDeKardexPorInventario(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String, ByVal TipoDeRegistro As Object, ByVal Fecha As Object, ByVal Hora As Object, ByVal Detalle As String, ByVal Cantidad As Decimal, ByVal ValorUnitario As Decimal, ByVal ValorTotal As Decimal, ByVal TipoDeMovimiento As String) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_GrabarMovimientoDeKardexPorInventario")
        _Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        _Comando.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        _Comando.Parameters.Add("@TipoDeRegistro", SqlDbType.NVarChar, 2).Value = TipoDeRegistro
        _Comando.Parameters.Add("@FechaDeMovimiento", SqlDbType.Char, 10).Value = Fecha
        _Comando.Parameters.Add("@HoraDeMovimiento", SqlDbType.Char, 8).Value = Hora
        _Comando.Parameters.Add("@Detalle", SqlDbType.NVarChar, 150).Value = Detalle
        _Comando.Parameters.Add("@Cantidad", SqlDbType.Float).Value = Cantidad
        _Comando.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = ValorUnitario
        _Comando.Parameters.Add("@ValorTotal", SqlDbType.Float).Value = ValorTotal
        _Comando.Parameters.Add("@TipoDeMovimiento", SqlDbType.Char, 1).Value = TipoDeMovimiento
        AbrirConexion(_Conexion)
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Sends only the sale's identity (Almacen, Caja, Operacion) and the two type codes. No
    ''' product, quantity or value is passed with it.
    ''' </summary>
    Public Function GrabarMovimientosAKardexProductosPorVenta(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal TipoDeRegistro As Object, ByVal TipoDeMovimiento As String) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_GrabarMovimientosAKardexProductosPorVenta")
        _Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        _Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Operacion is a Long bound as BigInt, the only 64-bit key in this class. A value such as
        ' 3,000,000,000 fits here but would overflow any of the Int parameters, whose maximum is
        ' 2,147,483,647.
        _Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        _Comando.Parameters.Add("@TipoDeRegistro", SqlDbType.NVarChar, 2).Value = TipoDeRegistro
        _Comando.Parameters.Add("@TipoDeMovimiento", SqlDbType.Char, 1).Value = TipoDeMovimiento
        AbrirConexion(_Conexion)
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
End Class
