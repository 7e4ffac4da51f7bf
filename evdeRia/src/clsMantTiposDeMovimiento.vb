' Wraps the stored procedures that read, add, update and delete a movement type and fetch its
' consecutive number. Each method sets the shared BaseDeDatos and Server, takes the connection and
' procedure command from PrepararConexion and PrepararComandoPA, adds parameters and opens via
' AbrirConexion. It returns an unread reader from ExecuteReader with
' CommandBehavior.CloseConnection. Unlike the size and document classes, the add method here
' receives the movement-type number from its caller, and text goes out as NVarChar.
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlCommand

Public Class clsMantTiposDeMovimiento

    'Esta función devuelve los datos de un tipo de movimiento
    Function ConsultaDatosTipoDeMovimiento(ByVal BdD As String,
                                           ByVal Srvr As String,
                                           ByVal TipoDeMovimiento As Int64) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        ' Clearing both variables means the objects created in the declarations are not the ones
        ' used. The working connection and command come back through PrepararConexion and
        ' PrepararComandoPA.
        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_DatosTipoDeMovimiento")

        ' The Int64 argument is sent as SQL int, so numbers above 2,147,483,647 don't fit.
        AVIRWTrnCmm.Parameters.Add("@TipoDeMovimiento", SqlDbType.Int).Value = TipoDeMovimiento
        AbrirConexion(AVIRWTrnCnn)

        ' The connection stays open after return. CloseConnection closes it only when the caller
        ' closes this reader.
        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros

    End Function


    'Esta función Graba los datos de un tipo de movimiento
    Function GrabarDatosTipoDeMovimiento(BdD As String,
                                         Srvr As String,
                                         TipoDeMovimiento As Int32,
                                         Descripcion As String,
                                         UsuarioQueActualizo As String,
                                         FechaDeActualizacion As String) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_GrabarTipoDeMovimiento")

        ' The number for the new record comes from the caller as Int32, whereas the read, update
        ' and delete methods take Int64 for the same parameter.
        AVIRWTrnCmm.Parameters.Add("@TipoDeMovimiento", SqlDbType.Int).Value = TipoDeMovimiento
        ' NVarChar keeps Unicode text, and sizes still cap it: a 20-character user name is cut to
        ' its first 15 when sent, and FechaDeActualizacion to 10 characters.
        AVIRWTrnCmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 60).Value = Descripcion
        AVIRWTrnCmm.Parameters.Add("@UsuarioQueActualizo", SqlDbType.NVarChar, 15).Value = UsuarioQueActualizo
        AVIRWTrnCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(AVIRWTrnCnn)

        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros


    End Function

    'Esta función Regraba los datos de un tipo de movimiento
    Function RegrabarDatosTipoDeMovimiento(BdD As String,
                                           Srvr As String,
                                           TipoDeMovimiento As Int64,
                                           Descripcion As String,
                                           UsuarioQueActualizo As String,
                                           FechaDeActualizacion As String) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_RegrabarTipoDeMovimiento")

        ' This parameter list matches GrabarDatosTipoDeMovimiento name for name and size for size.
        ' The two methods must be kept in step if the procedures' parameters change.
        AVIRWTrnCmm.Parameters.Add("@TipoDeMovimiento", SqlDbType.Int).Value = TipoDeMovimiento
        AVIRWTrnCmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 60).Value = Descripcion
        AVIRWTrnCmm.Parameters.Add("@UsuarioQueActualizo", SqlDbType.NVarChar, 15).Value = UsuarioQueActualizo
        AVIRWTrnCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(AVIRWTrnCnn)
        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros
    End Function

    'Esta función Borrar los datos de un tipo de movimiento
    Function BorrarTiposDeMovimiento(BdD As String,
                                     Srvr As String,
                                     TipoDeMovimiento As Int64) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_BorrarTipoDeMovimiento")

        ' Only the number is sent. Whatever sp_BorrarTipoDeMovimiento reports comes back through
        ' the returned reader, which the caller must close to free the connection.
        AVIRWTrnCmm.Parameters.Add("@TipoDeMovimiento", SqlDbType.Int).Value = TipoDeMovimiento

        AbrirConexion(AVIRWTrnCnn)

        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros


    End Function

    'Esta función determina el consecutivo de los tipos de movimiento

    Function ConsecutivoTiposMov(BdD As String,
                                 Srvr As String) As SqlClient.SqlDataReader
        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        ' The procedure is called with no parameters, and the caller reads its result from the
        ' returned reader.
        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_ConsecutivoTipoDeMovimiento")

        AbrirConexion(AVIRWTrnCnn)

        Registros = AVIRWTrnCmm.ExecuteReader(CommandBehavior.CloseConnection)

        Return Registros

    End Function


End Class
