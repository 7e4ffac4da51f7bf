' Wraps the stored procedures for invoices: one looks up an invoice's folio, series, date and
' original amount, and five record cancellations of issued invoices or payments. Each method
' returns the procedure's result set as an open SqlDataReader. Every method follows the same order
' of steps. It copies the server and database names into BaseDeDatos and Server, prepares the
' connection, builds a stored-procedure command, binds typed parameters, opens the connection and
' then executes. Because every reader is opened with CommandBehavior.CloseConnection, the caller
' owns it, and closing the reader is what releases the connection.
Imports System.Data.SqlClient
Imports evdeRia.mdlDefinicionesGlobales

Public Class clsMantFacturas
    ''' <summary>
    ''' Identifies one invoice by the four-part key Almacen, Caja, Operacion and Consecutivo, the
    ''' same key the single and multiple cancellations use, and returns whatever rows
    ''' sp_ObtenerFolioSerieFechaYMontoOriginal produces.
    ''' </summary>
    Public Function ConsultaFolioSerieFechaYMontoOriginal(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        ' Both references are cleared before PrepararConexion and PrepararComandoPA receive them,
        ' so the parameter and open steps below depend on those helpers having assigned working
        ' objects.
        Conexion = Nothing
        Comando = Nothing


        ' BaseDeDatos and Server are not declared in this class, and writing them before
        ' PrepararConexion is the only way this call's BdD and Srvr reach the connection; each
        ' call overwrites what the previous call left there.
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ObtenerFolioSerieFechaYMontoOriginal")

        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Operacion is a 64-bit Long and is bound as BigInt, so it passes without narrowing, while
        ' the other key parts are 32-bit Int.
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(Conexion)
        ' CloseConnection keeps the connection open after the method returns and closes it only
        ' when the caller closes or disposes the reader.
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Cancels one issued invoice chosen by the four-part key, passing the acknowledgement date and
    ''' the cancellation code, type and reason to sp_CancelarFacturaEmitida.
    ''' </summary>
    Public Function CancelarFacturaEmitida(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal FechaDeAcuse As String, ByVal ClaveDeCancelacion As String, ByVal TipoDeCancelacion As String, ByVal MotivoDeCancelacion As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_CancelarFacturaEmitida")

        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' The acknowledgement date travels as text of up to 50 characters, not as a date type, so
        ' the procedure must interpret its format.
        Comando.Parameters.Add("@FechaDeAcuse", SqlDbType.NVarChar, 50).Value = FechaDeAcuse
        ' When Size is set, SqlClient sends at most that many characters, so a three-character
        ' code such as "ABC" arrives as "AB"; the type is cut at 100 characters and the reason at
        ' 150.
        Comando.Parameters.Add("@ClaveDeCancelacion", SqlDbType.NVarChar, 2).Value = ClaveDeCancelacion
        Comando.Parameters.Add("@TipoDeCancelacion", SqlDbType.NVarChar, 100).Value = TipoDeCancelacion
        ' MotivoDeCancelacion is an Object, so the caller can pass DBNull.Value for an absent
        ' reason; a value of Nothing would leave the parameter unsent.
        Comando.Parameters.Add("@MotivoDeCancelacion", SqlDbType.NVarChar, 150).Value = MotivoDeCancelacion

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' The parameter list and its sizes are identical to CancelarFacturaEmitida, and only the
    ''' procedure differs, so edits to one list must be copied to the other to keep them aligned.
    ''' </summary>
    Public Function CancelarFacturaMultipleEmitida(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal FechaDeAcuse As String, ByVal ClaveDeCancelacion As String, ByVal TipoDeCancelacion As String, ByVal MotivoDeCancelacion As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_CancelarFacturaMultipleEmitida")

        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        Comando.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        Comando.Parameters.Add("@FechaDeAcuse", SqlDbType.NVarChar, 50).Value = FechaDeAcuse
        Comando.Parameters.Add("@ClaveDeCancelacion", SqlDbType.NVarChar, 2).Value = ClaveDeCancelacion
        Comando.Parameters.Add("@TipoDeCancelacion", SqlDbType.NVarChar, 100).Value = TipoDeCancelacion
        Comando.Parameters.Add("@MotivoDeCancelacion", SqlDbType.NVarChar, 150).Value = MotivoDeCancelacion

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' A global invoice is addressed by its Serie and Folio text, cut to 25 and 40 characters,
    ''' rather than by the numeric four-part key, and the same four cancellation fields follow.
    ''' </summary>
    Public Function CancelarFacturaGlobalEmitida(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Serie As String, ByVal Folio As String, ByVal FechaDeAcuse As String, ByVal ClaveDeCancelacion As String, ByVal TipoDeCancelacion As String, ByVal MotivoDeCancelacion As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_CancelarFacturaGlobalEmitida")

        Comando.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
        Comando.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
        Comando.Parameters.Add("@FechaDeAcuse", SqlDbType.NVarChar, 50).Value = FechaDeAcuse
        Comando.Parameters.Add("@ClaveDeCancelacion", SqlDbType.NVarChar, 2).Value = ClaveDeCancelacion
        Comando.Parameters.Add("@TipoDeCancelacion", SqlDbType.NVarChar, 100).Value = TipoDeCancelacion
        Comando.Parameters.Add("@MotivoDeCancelacion", SqlDbType.NVarChar, 150).Value = MotivoDeCancelacion

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    ''' <summary>
    ''' Cancels an issued invoice tied to a credit payment, keyed by Credito and NumeroDeAbono, with
    ''' the same cancellation fields and sizes as the other cancel methods.
    ''' </summary>
    Public Function CancelarFacturaEmitidaPPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer, ByVal FechaDeAcuse As String, ByVal ClaveDeCancelacion As String, ByVal TipoDeCancelacion As String, ByVal MotivoDeCancelacion As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_CancelarFacturaEmitidaPPD")

        Comando.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        Comando.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        Comando.Parameters.Add("@FechaDeAcuse", SqlDbType.NVarChar, 50).Value = FechaDeAcuse
        Comando.Parameters.Add("@ClaveDeCancelacion", SqlDbType.NVarChar, 2).Value = ClaveDeCancelacion
        Comando.Parameters.Add("@TipoDeCancelacion", SqlDbType.NVarChar, 100).Value = TipoDeCancelacion
        Comando.Parameters.Add("@MotivoDeCancelacion", SqlDbType.NVarChar, 150).Value = MotivoDeCancelacion

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Sends only the credit and payment number to sp_CancelarPagoPPD, with no acknowledgement date
    ''' or cancellation code.
    ''' </summary>
    Public Function CancelarPagoPPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_CancelarPagoPPD")

        Comando.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        Comando.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
