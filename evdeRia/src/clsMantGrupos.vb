' Manages groups through five stored procedures: reading one group, creating one, renaming one,
' calling sp_CopiarAutorizaciones between two groups, and deleting one. Every method writes
' BaseDeDatos and Server, prepares the connection and command, binds parameters and opens the
' connection before executing. Each returns an SqlDataReader that the caller must close to release
' the connection.
Imports System.Data.SqlClient
Imports evdeRia.mdlDefinicionesGlobales

Public Class clsMantGrupos
    ''' <summary>
    ''' Looks up a single group by its Int number and returns whatever rows sp_DatosGrupo yields.
    ''' </summary>
    Public Function DatosGrupo(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_DatosGrupo")

        Comando.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Only the description is sent, so sp_GrabarGrupo decides the new group's number, and any
    ''' value returned for it comes back through the reader.
    ''' </summary>
    Public Function GrabarGrupo(ByVal BdD As String, ByVal Srvr As String, ByVal Descripcion As String) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarGrupo")

        ' The description is bound as fixed-length Char(60), so longer text is cut to its first 60
        ' characters.
        Comando.Parameters.Add("@Descripcion", SqlDbType.Char, 60).Value = Descripcion

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function RegrabarGrupo(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Integer, ByVal Descripcion As String) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarGrupo")

        Comando.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo
        ' Uses the same Char(60) binding as the insert, so a renamed description obeys the same
        ' 60-character limit.
        Comando.Parameters.Add("@Descripcion", SqlDbType.Char, 60).Value = Descripcion

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Both arguments are Int, so swapping GrupoNuevo and GrupoOrigen still compiles and runs but
    ''' hands the procedure the two groups in reversed roles.
    ''' </summary>
    Public Function CopiarAutorizaciones(ByVal BdD As String, ByVal Srvr As String, ByVal GrupoNuevo As Integer, ByVal GrupoOrigen As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_CopiarAutorizaciones")

        Comando.Parameters.Add("@GrupoNuevo", SqlDbType.Int).Value = GrupoNuevo
        Comando.Parameters.Add("@GrupoOrigen", SqlDbType.Int).Value = GrupoOrigen

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Deletes by group number alone, and unlike BorrarFamilias it lets any execution error reach
    ''' the caller.
    ''' </summary>
    Public Function BorrarGrupo(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_BorrarGrupo")

        Comando.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
End Class
