' Runs SQL Server stored procedures for serial numbers, one public method per procedure. Every
' method follows the same order: copy the database and server arguments into BaseDeDatos and
' Server, get a connection and a command from PrepararConexion and PrepararComandoPA, add typed
' input parameters, open the connection, then execute. Write methods read @RETURN_VALUE and call
' CerrarConexion themselves. Read methods return an open SqlDataReader, and closing that reader
' closes the connection. Option Strict Off lets Object arguments and the Object parameter value
' convert implicitly.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Public Class clsMantNumDeSerie
    ''' <summary>
    ''' Sends one serial number through sp_GrabarNumeroDeSerie and returns the procedure's return
    ''' value. The Integer result widens to Long without loss, so a return of -1 reaches the caller
    ''' as -1. The three Boolean flags go out as Bit parameters.
    ''' </summary>
    Public Function GrabaNumeroDeSerie(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As Object, ByVal Serie As Object,
                                       ByVal Proveedor As Object, ByVal Factura As Object, ByVal LetraDeFactura As Object, ByVal Vendido As Boolean,
                                       ByVal Devuelto As Boolean, ByVal Cancelado As Boolean) As Long
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        ' CInt(Nothing) is 0, so lRetval starts at 0 until the return value is read.
        Dim lRetval As Integer = CInt(Nothing)

        ' Both locals are Nothing from here on, so the New objects above are discarded. The
        ' connection and command used below are the ones PrepararConexion and PrepararComandoPA
        ' place in these variables.
        oConn = Nothing
        oCmd = Nothing

        ' These are set before PrepararConexion runs, so the connection it prepares can use this
        ' call's database and server.
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        ' The command must be bound to oConn and to the procedure name here, because the steps
        ' that follow only add inputs to it.
        PrepararComandoPA(oConn, oCmd, "sp_GrabarNumeroDeSerie")

        'Inputs
        oCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        ' With size 50, a longer string is cut to 50 characters when sent. A Nothing value leaves
        ' the parameter unsent, so the procedure's default applies or the call fails; DBNull.Value
        ' would send NULL instead.
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 50).Value = Serie
        ' Proveedor is an Object, so a value that cannot become Int fails when the command
        ' executes, not at this assignment.
        oCmd.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        oCmd.Parameters.Add("@Factura", SqlDbType.Int).Value = Factura
        ' Size 2 keeps at most two characters of LetraDeFactura.
        oCmd.Parameters.Add("@LetraDeFactura", SqlDbType.NVarChar, 2).Value = LetraDeFactura
        oCmd.Parameters.Add("@Vendido", SqlDbType.Bit).Value = Vendido
        oCmd.Parameters.Add("@Devuelto", SqlDbType.Bit).Value = Devuelto
        oCmd.Parameters.Add("@Cancelado", SqlDbType.Bit).Value = Cancelado

        ' The connection opens only after every parameter is in place. If ExecuteNonQuery throws,
        ' the exception leaves the method before CerrarConexion runs.
        AbrirConexion(oConn)
        oCmd.ExecuteNonQuery()

        ' This lookup by name needs @RETURN_VALUE to be in the collection already, since this
        ' method adds only inputs. Its Object value becomes an Integer implicitly because Option
        ' Strict is Off.
        lRetval = oCmd.Parameters("@RETURN_VALUE").Value

        CerrarConexion(oConn)

        GrabaNumeroDeSerie = lRetval
    End Function
    Public Function RegrabaNumeroDeSerie(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As Object,
                                         ByVal Registro As Integer, ByVal Serie As Object, ByVal Proveedor As Object,
                                         ByVal Factura As Object, ByVal LetraDeFactura As Object, ByVal Vendido As Boolean,
                                         ByVal Devuelto As Boolean, ByVal Cancelado As Boolean) As Long
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        Dim lRetval As Integer = CInt(Nothing)

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_GrabarNumeroDeSerie")

        'Inputs
        oCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        oCmd.Parameters.Add("@Registro", SqlDbType.Int).Value = Registro
        oCmd.Parameters.Add("@Serie", SqlDbType.NVarChar, 50).Value = Serie
        oCmd.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        oCmd.Parameters.Add("@Factura", SqlDbType.Int).Value = Factura
        oCmd.Parameters.Add("@LetraDeFactura", SqlDbType.NVarChar, 2).Value = LetraDeFactura
        oCmd.Parameters.Add("@Vendido", SqlDbType.Bit).Value = Vendido
        oCmd.Parameters.Add("@Devuelto", SqlDbType.Bit).Value = Devuelto
        oCmd.Parameters.Add("@Cancelado", SqlDbType.Bit).Value = Cancelado

        AbrirConexion(oConn)
        oCmd.ExecuteNonQuery()

        lRetval = oCmd.Parameters("@RETURN_VALUE").Value

        CerrarConexion(oConn)

        RegrabaNumeroDeSerie = lRetval
    End Function
    ''' <summary>
    ''' Filters by Proveedor as Int and Producto as NVarChar 50. The reader is returned before any
    ''' row is read, so an empty result shows up only when the caller's first Read returns False.
    ''' </summary>
    Public Function ObtenerNumerosDeSeriePorProveedorYProducto(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Object, ByVal Producto As Object) As SqlDataReader
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        Dim drSerie As SqlDataReader
        Dim lRetval As Integer = CInt(Nothing)

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_ObtenerNumerosDeSeriePorProveedorYProducto")

        'Inputs
        oCmd.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        oCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto

        AbrirConexion(oConn)

        ' No CerrarConexion here, because the reader needs its connection open while rows are
        ' read. The caller has to close the reader, which closes its connection.
        drSerie = oCmd.ExecuteReader(CommandBehavior.CloseConnection)

        ObtenerNumerosDeSeriePorProveedorYProducto = drSerie
    End Function
    ''' <summary>
    ''' Uses the same open-reader contract, keyed only by Registro. Integer cannot be Nothing, so a
    ''' Registro left at its default is sent as 0.
    ''' </summary>
    Public Function ObtenerNumeroDeSeriePorLlave(ByVal BdD As String, ByVal Srvr As String, ByVal Registro As Integer) As SqlDataReader
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        Dim drSerie As SqlDataReader
        Dim lRetval As Integer = CInt(Nothing)

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_ObtenerNumeroDeSeriePorLlave")

        'Inputs
        oCmd.Parameters.Add("@Registro", SqlDbType.Int).Value = Registro

        AbrirConexion(oConn)

        ' CloseConnection ties the connection's lifetime to the returned reader. A caller that
        ' drops the reader without Close or Dispose leaves the connection open.
        drSerie = oCmd.ExecuteReader(CommandBehavior.CloseConnection)

        ObtenerNumeroDeSeriePorLlave = drSerie
    End Function
    ''' <summary>
    ''' This method and the three after it take only Producto and build the reader the same way.
    ''' They differ only in the procedure they call.
    ''' </summary>
    Public Function ObtenerNumerosDeSeriePorProducto(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As Object) As SqlDataReader
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        Dim drSerie As SqlDataReader
        Dim lRetval As Integer = CInt(Nothing)

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_ObtenerNumerosDeSeriePorProducto")

        'Inputs
        oCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto

        AbrirConexion(oConn)

        drSerie = oCmd.ExecuteReader(CommandBehavior.CloseConnection)

        ObtenerNumerosDeSeriePorProducto = drSerie
    End Function
    ''' <summary>
    ''' The rows returned depend entirely on sp_ObtenerNumerosDeSeriePorProductoActivos; this method
    ''' adds no filtering of its own.
    ''' </summary>
    Public Function ObtenerNumerosDeSeriePorProductoActivos(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As Object) As SqlDataReader
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        Dim drSerie As SqlDataReader
        Dim lRetval As Integer = CInt(Nothing)

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_ObtenerNumerosDeSeriePorProductoActivos")

        'Inputs
        oCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto

        AbrirConexion(oConn)

        drSerie = oCmd.ExecuteReader(CommandBehavior.CloseConnection)

        ObtenerNumerosDeSeriePorProductoActivos = drSerie
    End Function
    Public Function ObtenerNumerosDeSeriePorProductoC(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As Object) As SqlDataReader
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        Dim drSerie As SqlDataReader
        Dim lRetval As Integer = CInt(Nothing)

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_ObtenerNumerosDeSeriePorProductoC")

        'Inputs
        oCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto

        AbrirConexion(oConn)

        drSerie = oCmd.ExecuteReader(CommandBehavior.CloseConnection)

        ObtenerNumerosDeSeriePorProductoC = drSerie
    End Function
    ''' <summary>
    ''' The procedure alone decides how this result differs from the one that
    ''' ObtenerNumerosDeSeriePorProductoC returns.
    ''' </summary>
    Public Function ObtenerNumerosDeSeriePorProductoSC(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As Object) As SqlDataReader
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        Dim drSerie As SqlDataReader
        Dim lRetval As Integer = CInt(Nothing)

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_ObtenerNumerosDeSeriePorProductoSC")

        'Inputs
        oCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto

        AbrirConexion(oConn)

        drSerie = oCmd.ExecuteReader(CommandBehavior.CloseConnection)

        ObtenerNumerosDeSeriePorProductoSC = drSerie
    End Function
    ''' <summary>
    ''' Sends the four keys with the same types and sizes as GrabaNumeroDeSerie. The same four
    ''' arguments therefore reach both procedures in identical form.
    ''' </summary>
    Public Function ObtenerNumerosDeSeriePorPPFL(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As Object, ByVal Proveedor As Object, ByVal Factura As Object, ByVal LetraDeFactura As Object) As SqlDataReader
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        Dim drSerie As SqlDataReader
        Dim lRetval As Integer = CInt(Nothing)

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_ObtenerNumerosDeSeriePorPPFL")

        'Inputs
        oCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        oCmd.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        oCmd.Parameters.Add("@Factura", SqlDbType.Int).Value = Factura
        ' As in GrabaNumeroDeSerie, only the first two characters of LetraDeFactura are sent.
        oCmd.Parameters.Add("@LetraDeFactura", SqlDbType.NVarChar, 2).Value = LetraDeFactura

        AbrirConexion(oConn)

        drSerie = oCmd.ExecuteReader(CommandBehavior.CloseConnection)

        ObtenerNumerosDeSeriePorPPFL = drSerie
    End Function
    ''' <summary>
    ''' Targets one record through the pair Producto and Registro and returns the procedure's return
    ''' value as Long. The caller decides what any particular number means.
    ''' </summary>
    Public Function BorrarNumeroDeSerie(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As Object, ByVal Registro As Integer) As Long
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        Dim lRetval As Integer = CInt(Nothing)

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_BorrarNumeroDeSerie")

        'Inputs
        oCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        oCmd.Parameters.Add("@Registro", SqlDbType.Int).Value = Registro

        AbrirConexion(oConn)
        oCmd.ExecuteNonQuery()

        lRetval = oCmd.Parameters("@RETURN_VALUE").Value

        CerrarConexion(oConn)

        BorrarNumeroDeSerie = lRetval
    End Function
    Public Function BorrarNumerosDeSeriePorPPFL(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As Object, ByVal Proveedor As Object, ByVal Factura As Object, ByVal LetraFoN As Object) As Long
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        Dim lRetval As Integer = CInt(Nothing)

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_BorrarNumerosDeSeriePorPPFL")

        'Inputs
        oCmd.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        oCmd.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        oCmd.Parameters.Add("@Factura", SqlDbType.Int).Value = Factura
        ' The parameter name must match what sp_BorrarNumerosDeSeriePorPPFL declares, so it cannot
        ' be renamed to @LetraDeFactura on this side alone.
        oCmd.Parameters.Add("@LetraFoN", SqlDbType.NVarChar, 2).Value = LetraFoN
        AbrirConexion(oConn)
        oCmd.ExecuteNonQuery()

        lRetval = oCmd.Parameters("@RETURN_VALUE").Value

        CerrarConexion(oConn)

        BorrarNumerosDeSeriePorPPFL = lRetval
    End Function
    ''' <summary>
    ''' Sends Almacen, Caja, Operacion, Estado and Estatus to sp_ActualizaEstadoDeNumeroDeSerie.
    ''' Operacion is a Long, so it maps to BigInt, while the two Integer arguments map to Int.
    ''' </summary>
    Public Function ActualizaEstadoDeNumeroDeSerie(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Estado As Object, ByVal Estatus As Boolean) As Long
        Dim oConn As New SqlConnection
        Dim oCmd As New SqlCommand
        Dim lRetval As Integer = CInt(Nothing)

        oConn = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oConn)

        PrepararComandoPA(oConn, oCmd, "sp_ActualizaEstadoDeNumeroDeSerie")

        'Inputs
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' Size 1 sends only the first character of Estado.
        oCmd.Parameters.Add("@Estado", SqlDbType.NVarChar, 1).Value = Estado
        oCmd.Parameters.Add("@Estatus", SqlDbType.Bit).Value = Estatus
        ' As in the other write methods, the connection opens only after all inputs are added.
        AbrirConexion(oConn)
        oCmd.ExecuteNonQuery()
        CerrarConexion(oConn)

        ActualizaEstadoDeNumeroDeSerie = lRetval
    End Function
End Class
