''' <summary>
''' Reads user data through stored procedures: the users of a given Grupo, the rows for a given
''' Usuario, and the full sp_DatosUsuarios list, each returned as an open data reader. Every method
''' follows the same order: store BaseDeDatos and Server, PrepararConexion, PrepararComandoPA, add
''' any parameter, AbrirConexion, then ExecuteReader with CloseConnection. As a result, closing the
''' reader closes the connection.
''' </summary>
Public Class clsConsUsuarios

#Region "Descripción General"
    'Funcion/Procedimiento:     UsuariosPorGrupo
    'Fecha de Creación:         28/06/2003 19:31
    '-------------------------------------------------------------------------------
#End Region
    Public Function UsuariosPorGrupo(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Long) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_UsuariosPorGrupo")

        ' Grupo is a Long but is sent as a 32-bit Int, so it must fit in the Int32 range when the
        ' command runs.
        Comando.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo

        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaUsuario
    'Creación-Responsable :     12/10/2006
    'Entradas:                  Server, Bd, Usuario
    'Validaciones               ninguna
    'Salida                     Data Reader
    '-------------------------------------------------------------------------------
#End Region
    Public Function ConsultaUsuario(ByVal BdD As String, ByVal Srvr As String, ByVal Usuario As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaUsuario")

        ' The parameter is Char with size 20, so only the first 20 characters of Usuario are sent.
        Comando.Parameters.Add("@Usuario", SqlDbType.Char, 20).Value = Usuario

        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
#Region "Descripción General"
    'Funcion/Procedimiento:     DatosUsuarios
    'Fecha de Creación:         28/06/2003 19:31
    '-------------------------------------------------------------------------------
#End Region
    Public Function DatosUsuarios(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_DatosUsuarios")
        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
