Public Class clsConsTpoDeDocto
#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaDocumentosPorNumero
    'Fecha de Creación:         28/06/2003 19:31
    '-------------------------------------------------------------------------------
#End Region
    Public Function ConsultaDocumentosPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        ' The shared BaseDeDatos and Server are set just before PrepararConexion runs, and each
        ' call overwrites whatever an earlier call left there.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_TipoDeDocumentoPorNumero")
        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaDocumentosPorNombre
    'Fecha de Creación:         28/06/2003 19:31
    '-------------------------------------------------------------------------------
#End Region
    Public Function ConsultaDocumentosPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_TipoDeDocumentoPorNombre")
        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaDocumentosPorTDD
    'Fecha de Creación:         28/06/2003 19:31
    '-------------------------------------------------------------------------------
#End Region
    Public Function ConsultaDocumentosPorTDD(ByVal BdD As String, ByVal Srvr As String, ByVal TdD As Integer) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_TipoDeDocumentoPorTDD")

        ' The parameter is added after PrepararComandoPA supplies Comando and before execution. An
        ' Integer maps directly to SQL Int.
        Comando.Parameters.Add("@TipoDeDocumento", SqlDbType.Int).Value = TdD

        AbrirConexion(Conexion)

        ' The caller closes this reader. Closing the reader also closes the connection.
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
