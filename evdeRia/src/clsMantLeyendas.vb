' Reads and maintains leyenda records through stored procedures, one per method. Each method uses
' the same sequence as the kardex class: set BaseDeDatos and Server, prepare the connection and
' the command, add parameters, open the connection, and execute. A leyenda is addressed by its Int
' number. GrabarLeyenda sends none, while RegrabarLeyenda, ActualizarDatosLeyenda and
' BorrarDatosLeyenda require it.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
''' <summary>
''' Each method runs one stored procedure and returns its reader with the connection still open. The
''' caller must close the reader, which closes the connection too.
''' </summary>
Public Class clsMantLeyendas
    Public Function ConsultaDatosLeyendas(ByVal BdD As String, ByVal Srvr As String, ByVal Leyenda As Integer) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_DatosLeyenda")
        _Comando.Parameters.Add("@Leyenda", SqlDbType.Int).Value = Leyenda
        AbrirConexion(_Conexion)
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Returns the reader from EjecutarLector instead of calling ExecuteReader with
    ''' CommandBehavior.CloseConnection. What closing that reader does to the connection is
    ''' therefore decided by EjecutarLector. Only the description, user and date are sent to
    ''' sp_GrabarLeyenda.
    ''' </summary>
    Public Function GrabarLeyenda(ByVal BdD As String, ByVal Srvr As String, ByVal Descripcion As Object, ByVal UsuarioAGrabar As Object, ByVal FechaDeActualizacion As Object) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        Dim _numeroDeRegistros As Integer = 0
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_GrabarLeyenda")
        ' NChar is fixed-length Unicode, so Descripcion is cut to 60 characters or padded to 60
        ' with spaces. Values read back can therefore carry trailing spaces.
        _Comando.Parameters.Add("@Descripcion", SqlDbType.NChar, 60).Value = Descripcion
        _Comando.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        ' FechaDeActualizacion is text of Size 10, not a date type, so the caller formats it.
        ' Anything longer than 10 characters is cut.
        _Comando.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion
        AbrirConexion(_Conexion)
        Return EjecutarLector(_Comando)

    End Function
    Public Function RegrabarLeyenda(ByVal BdD As String, ByVal Srvr As String, ByVal Leyenda As Integer, ByVal Descripcion As Object, ByVal UsuarioAGrabar As Object, ByVal FechaDeActualizacion As Object) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        Dim _numeroDeRegistros As Integer = 0
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        ' sp_RegrabarLeyenda
        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_RegrabarLeyenda")
        _Comando.Parameters.Add("@Leyenda", SqlDbType.Int).Value = Leyenda
        _Comando.Parameters.Add("@Descripcion", SqlDbType.NChar, 60).Value = Descripcion
        _Comando.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        _Comando.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion
        AbrirConexion(_Conexion)
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Targets one Renglon of a leyenda. Here Descripcion has Size 40 rather than the 60 used by
    ''' GrabarLeyenda and RegrabarLeyenda, so a 50-character text accepted there reaches
    ''' sp_ActualizarDatosLeyenda as only its first 40 characters.
    ''' </summary>
    Public Function ActualizarDatosLeyenda(ByVal BdD As String, ByVal Srvr As String, ByVal Leyenda As Integer, ByVal Renglon As Integer, ByVal Descripcion As Object) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        Dim _numeroDeRegistros As Integer = 0
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_ActualizarDatosLeyenda")
        _Comando.Parameters.Add("@Leyenda", SqlDbType.Int).Value = Leyenda
        _Comando.Parameters.Add("@Renglon", SqlDbType.Int).Value = Renglon
        _Comando.Parameters.Add("@Descripcion", SqlDbType.NChar, 40).Value = Descripcion
        AbrirConexion(_Conexion)
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Needs only the leyenda number. The returned reader must still be closed even when it holds
    ''' no rows.
    ''' </summary>
    Public Function BorrarDatosLeyenda(ByVal BdD As String, ByVal Srvr As String, ByVal Leyenda As Integer) As SqlDataReader
        Dim _Conexion As New SqlConnection
        Dim _Comando As New SqlCommand
        Dim _numeroDeRegistros As Integer = 0
        _Conexion = Nothing
        _Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(_Conexion)
        PrepararComandoPA(_Conexion, _Comando, "sp_BorrarLeyenda")
        _Comando.Parameters.Add("@Leyenda", SqlDbType.Int).Value = Leyenda
        AbrirConexion(_Conexion)
        Return _Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
