' Reads and writes stock records identified by Almacen and Producto through six stored procedures.
' They cover all stock of one Almacen, the stock of one product, an insert, a full update, a
' quantity-only update and an update by inventory. Each method sets BaseDeDatos and Server, then
' calls PrepararConexion and PrepararComandoPA, binds its parameters, calls AbrirConexion and runs
' ExecuteReader with CloseConnection. Closing each returned reader therefore releases its
' connection. Quantities arrive as Decimal and are bound as SQL float, while the user and the date
' are fixed-length NChar.
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient

Public Class clsMantExistencias

    Public Function ConsultaDatosExistencias(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer) As SqlClient.SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim DR As SqlClient.SqlDataReader
        Dim iCon As Integer = 0

        cnn = Nothing
        cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_ConsultaDatosExistencias")
        ' Only @Almacen is sent; unlike ConsultaDatosExistencia, no product narrows the call.
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        AbrirConexion(cnn)
        ConsultaDatosExistencias = cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ConsultaDatosExistencia(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String) As SqlClient.SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim DR As SqlClient.SqlDataReader
        Dim iCon As Integer = 0

        cnn = Nothing
        cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_ConsultaDatosExistencia")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        ' Product codes longer than 50 characters are truncated by the parameter Size. Two codes
        ' that share their first 50 characters therefore reach the procedure as the same value.
        cmm.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto

        AbrirConexion(cnn)
        ConsultaDatosExistencia = cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function GrabarDatosExistencia(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String, ByVal Anaquel As String, ByVal StockMinimo As Decimal, ByVal StockMaximo As Decimal, ByVal Existencia As Decimal, ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String) As SqlClient.SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim DR As SqlClient.SqlDataReader
        Dim iCon As Integer = 0

        cnn = Nothing
        cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_GrabarDatosExistencia")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        ' Anaquel holds at most 10 characters, and a longer value is cut to its first 10.
        cmm.Parameters.Add("@Anaquel", SqlDbType.NVarChar, 10).Value = Anaquel
        ' Decimal values are converted to SQL float, a binary double, so a quantity such as 0.1
        ' arrives as the nearest double rather than exactly.
        cmm.Parameters.Add("@StockMinimo", SqlDbType.Float).Value = StockMinimo
        cmm.Parameters.Add("@StockMaximo", SqlDbType.Float).Value = StockMaximo
        cmm.Parameters.Add("@Existencia", SqlDbType.Float).Value = Existencia
        ' NChar is fixed-length, so a 6-character user name is sent as 15 characters padded with
        ' trailing spaces.
        cmm.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        ' The date is NChar(10) here, unlike the NVarChar used for companies and the Char used for
        ' departments.
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion


        AbrirConexion(cnn)
        ' The caller must close the returned reader; with CloseConnection, that is what closes the
        ' connection.
        GrabarDatosExistencia = cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function RegrabarDatosExistencia(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String, ByVal Anaquel As String, ByVal StockMinimo As Decimal, ByVal StockMaximo As Decimal, ByVal Existencia As Decimal, ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String) As SqlClient.SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim DR As SqlClient.SqlDataReader
        Dim iCon As Integer = 0

        cnn = Nothing
        cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        ' Binds the same parameters as GrabarDatosExistencia, including the Almacen and Producto
        ' pair, but calls sp_RegrabarDatosExistencia.
        PrepararComandoPA(cnn, cmm, "sp_RegrabarDatosExistencia")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        cmm.Parameters.Add("@Anaquel", SqlDbType.NVarChar, 10).Value = Anaquel
        cmm.Parameters.Add("@StockMinimo", SqlDbType.Float).Value = StockMinimo
        cmm.Parameters.Add("@StockMaximo", SqlDbType.Float).Value = StockMaximo
        cmm.Parameters.Add("@Existencia", SqlDbType.Float).Value = Existencia
        cmm.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)
        RegrabarDatosExistencia = cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function RegrabarExistencia(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String, ByVal Existencia As Decimal, ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String) As SqlClient.SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim DR As SqlClient.SqlDataReader
        Dim iCon As Integer = 0

        cnn = Nothing
        cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        ' Only the quantity, user and date are sent with the key, so Anaquel and the stock limits
        ' are not part of this call.
        PrepararComandoPA(cnn, cmm, "sp_RegrabarExistencia")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        cmm.Parameters.Add("@Existencia", SqlDbType.Float).Value = Existencia
        cmm.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)
        RegrabarExistencia = cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ActualizarExistenciaPorInventario(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Producto As String, ByVal Existencia As Decimal, ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String) As SqlClient.SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim DR As SqlClient.SqlDataReader
        Dim iCon As Integer = 0

        cnn = Nothing
        cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        ' Same parameter list as RegrabarExistencia; the two methods differ only in the stored
        ' procedure they call.
        PrepararComandoPA(cnn, cmm, "sp_ActualizarExistenciaPorInventario")
        cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmm.Parameters.Add("@Producto", SqlDbType.NVarChar, 50).Value = Producto
        cmm.Parameters.Add("@Existencia", SqlDbType.Float).Value = Existencia
        cmm.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)
        ' As in every method here, the connection stays open until the caller closes this reader.
        ActualizarExistenciaPorInventario = cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


End Class
