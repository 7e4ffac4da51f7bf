' Runs warehouse sales queries on SQL Server through stored procedures, and each method hands back
' an open SqlDataReader. Every method follows the same sequence: store the database and server
' names in the shared BaseDeDatos and Server values, build the connection and command with
' PrepararConexion and PrepararComandoPA, add typed parameters, open the connection with
' AbrirConexion, then execute. The methods differ only in the procedure name and the filters sent.
' The filters are a warehouse alone, a register range with a date range, a date range, a single
' operation, a client, or one line within an operation.
Imports System.Data.SqlClient

Public Class clsConsOpCaja


#Region "Consulta de ventas por Almacen y Caja"

    Public Function ConsultaVentasPorAlmacenNormales(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        ' Both objects are set to Nothing right after creation. The calls below on ocmm therefore
        ' depend on PrepararComandoPA leaving a usable command in the variable, or Parameters.Add
        ' would throw a NullReferenceException.
        oConn = Nothing
        ocmm = Nothing
        ' BaseDeDatos and Server are not locals, so each call overwrites the values left by the
        ' previous one. Every method sets them first, before PrepararConexion runs.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_VentasPorAlmacenNormales")
        'PARAMETROS DEL STORED PROCEDURE

        'Almacen
        ocmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' Almacen is a Long but is sent as Int. A value such as 3000000000, which is above
        ' 2147483647, cannot be carried by the parameter and fails when the command executes.
        AbrirConexion(oConn)
        ' Nothing here closes the reader. That is left to whoever receives the returned reader,
        ' and closing it also closes the connection.
        odtr = EjecutarLector(ocmm)

        ConsultaVentasPorAlmacenNormales = odtr

    End Function


    ''' <summary>
    ''' Same shape as the warehouse-only query above, but it calls sp_VentasPorAlmacenCancelados.
    ''' </summary>
    Public Function ConsultaVentasPorAlmacenCancelados(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_VentasPorAlmacenCancelados")
        'PARAMETROS DEL STORED PROCEDURE

        'Almacen
        ocmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        AbrirConexion(oConn)
        ' CloseConnection ties the connection to the reader. When the caller closes the returned
        ' reader, oConn closes too, and if the reader is never closed the connection stays open.
        odtr = ocmm.ExecuteReader(CommandBehavior.CloseConnection)

        ConsultaVentasPorAlmacenCancelados = odtr

    End Function

    ''' <summary>
    ''' Adds a register range, CajaDesde to CajaHasta, and a date range passed as text. All values
    ''' go to sp_VentasPorAlmacenYCajaNormales unchanged, and how the bounds are compared is up to
    ''' the procedure.
    ''' </summary>
    Public Function ConsultaVentasPorAlmacenYCajaNormales(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal CajaDesde As Integer, ByVal CajaHasta As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_VentasPorAlmacenYCajaNormales")
        'PARAMETROS DEL STORED PROCEDURE

        'Almacen
        ocmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'CajaDesde
        ocmm.Parameters.Add("@CajaDesde", SqlDbType.Int).Value = CajaDesde

        'CajaHasta
        ocmm.Parameters.Add("@CajaHasta", SqlDbType.Int).Value = CajaHasta

        'FechaDesde
        ocmm.Parameters.Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = FechaDesde

        'FechaHasta
        ocmm.Parameters.Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = FechaHasta
        ' FechaDesde and FechaHasta are NVarChar with size 10, so at most 10 characters are sent.
        ' A 10-character date passes whole, while a 16-character value with a time after the date
        ' is cut to its first 10 characters.
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(CommandBehavior.CloseConnection)

        ConsultaVentasPorAlmacenYCajaNormales = odtr

    End Function


    ''' <summary>
    ''' Takes the same five filters as the register-range query above and calls
    ''' sp_VentasPorAlmacenYCajaCancelados.
    ''' </summary>
    Public Function ConsultaVentasPorAlmacenYCajaCancelados(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal CajaDesde As Integer, ByVal CajaHasta As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_VentasPorAlmacenYCajaCancelados")
        'PARAMETROS DEL STORED PROCEDURE

        'Almacen
        ocmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'CajaDesde
        ocmm.Parameters.Add("@CajaDesde", SqlDbType.Int).Value = CajaDesde

        'CajaHasta
        ocmm.Parameters.Add("@CajaHasta", SqlDbType.Int).Value = CajaHasta

        'FechaDesde
        ocmm.Parameters.Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = FechaDesde

        'FechaHasta
        ocmm.Parameters.Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = FechaHasta
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(CommandBehavior.CloseConnection)

        ConsultaVentasPorAlmacenYCajaCancelados = odtr

    End Function

    ''' <summary>
    ''' Takes the same five filters again, calls sp_VentasPorAlmacenYCajaSinFactura, and follows the
    ''' same 10-character rule for the date texts.
    ''' </summary>
    Public Function ConsultaVentasPorAlmacenYCajaSinFactura(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal CajaDesde As Integer, ByVal CajaHasta As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_VentasPorAlmacenYCajaSinFactura")
        'PARAMETROS DEL STORED PROCEDURE

        'Almacen
        ocmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'CajaDesde
        ocmm.Parameters.Add("@CajaDesde", SqlDbType.Int).Value = CajaDesde

        'CajaHasta
        ocmm.Parameters.Add("@CajaHasta", SqlDbType.Int).Value = CajaHasta

        'FechaDesde
        ocmm.Parameters.Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = FechaDesde

        'FechaHasta
        ocmm.Parameters.Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = FechaHasta
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(CommandBehavior.CloseConnection)

        ConsultaVentasPorAlmacenYCajaSinFactura = odtr

    End Function

#End Region

#Region "Consulta de ventas por Almacen y Fecha"

    ''' <summary>
    ''' Date range without register limits. The two date texts are sized like the register queries,
    ''' so the same truncation past 10 characters applies.
    ''' </summary>
    Public Function ConsultaVentasPorAlmacenYFechaNormales(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_VentasPorAlmacenYFechaNormales")
        'PARAMETROS DEL STORED PROCEDURE

        'Almacen
        ocmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'FechaDesde
        ocmm.Parameters.Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = FechaDesde

        'FechaHasta
        ocmm.Parameters.Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = FechaHasta
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(CommandBehavior.CloseConnection)

        ConsultaVentasPorAlmacenYFechaNormales = odtr

    End Function


    ''' <summary>
    ''' Same filters as the date query above, sent to sp_VentasPorAlmacenYFechaCancelados.
    ''' </summary>
    Public Function ConsultaVentasPorAlmacenYFechaCancelados(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_VentasPorAlmacenYFechaCancelados")
        'PARAMETROS DEL STORED PROCEDURE

        'Almacen
        ocmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'FechaDesde
        ocmm.Parameters.Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = FechaDesde

        'FechaHasta
        ocmm.Parameters.Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = FechaHasta
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(CommandBehavior.CloseConnection)

        ConsultaVentasPorAlmacenYFechaCancelados = odtr

    End Function

#End Region

#Region "Consulta de ventas por Almacen, Caja y Operacion"

    ''' <summary>
    ''' Identifies one operation by warehouse, register and operation number. All three are declared
    ''' Long yet sent as Int, so each must fit the 32-bit range.
    ''' </summary>
    Public Function ConsultaVentasPorAlmacenYVenta(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal Caja As Long, ByVal Operacion As Long) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_VentasPorAlmacenYVenta")
        'PARAMETROS DEL STORED PROCEDURE

        'Almacen
        ocmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Caja
        ocmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        'Operacion
        ocmm.Parameters.Add("@Operacion", SqlDbType.Int).Value = Operacion
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(CommandBehavior.CloseConnection)

        ConsultaVentasPorAlmacenYVenta = odtr

    End Function

#End Region

#Region "Consulta de ventas por Almacen y por Cliente"

    ''' <summary>
    ''' Filters by warehouse and client only. Cliente, like Almacen, is a Long sent as Int.
    ''' </summary>
    Public Function ConsultaVentasPorCliente(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal Cliente As Long) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_ConsultaVentasPorCliente")
        'PARAMETROS DEL STORED PROCEDURE

        'Almacen
        ocmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Cliente
        ocmm.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(CommandBehavior.CloseConnection)

        ConsultaVentasPorCliente = odtr

    End Function

#End Region

#Region "Consulta Moneda de Pago de Cada Articulo en Operaciones de Cada Caja"

    ''' <summary>
    ''' Narrows to one line of an operation: Consecutivo picks the line within the operation named
    ''' by Almacen, Caja and Operacion. Here the parameters are added without the per-parameter
    ''' comments used above.
    ''' </summary>
    Public Function ConsultaMetodoDePago(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Long, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_ConsultaMetodoDePago")
        'PARAMETROS DEL STORED PROCEDURE
        ocmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ocmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ocmm.Parameters.Add("@Operacion", SqlDbType.Int).Value = Operacion
        ocmm.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(CommandBehavior.CloseConnection)
        ' The open reader is returned as is. Rows are read by the caller, who must also close it
        ' to release the connection.
        ConsultaMetodoDePago = odtr
    End Function

#End Region

End Class
