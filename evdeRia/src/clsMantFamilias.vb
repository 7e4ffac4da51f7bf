' Reads, inserts, updates and deletes families within a department through four stored procedures.
' Each returns the procedure's result as an SqlDataReader, and closing that reader also closes its
' connection. All four methods set BaseDeDatos and Server, prepare the connection and command,
' bind parameters and open the connection in that order. Only the delete wraps execution in error
' handling.
Imports System.Data.SqlClient
Imports evdeRia.mdlDefinicionesGlobales

Public Class clsMantFamilias
    ''' <summary>
    ''' A family is addressed by the pair Departamento and Familia, and the same pair selects the
    ''' row for update and delete.
    ''' </summary>
    Public Function ConsultaDatosFamilia(ByVal BdD As String, ByVal Srvr As String, ByVal Departamento As Integer, ByVal Familia As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_DatosFamilias")

        Comando.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        Comando.Parameters.Add("@Familia", SqlDbType.Int).Value = Familia

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' The insert takes only the department and no family number, so sp_GrabarDatosFamilia decides
    ''' the new number and returns it, if at all, through the reader.
    ''' </summary>
    Public Function GrabarDatosFamilia(ByVal BdD As String, ByVal Srvr As String, ByVal Departamento As Integer, ByVal Descripcion As String, ByVal Observaciones As Object, ByVal UsuarioAGrabar As String, ByVal FechaDeAcualizacion As String) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_GrabarDatosFamilia")

        Comando.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        Comando.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 60).Value = Descripcion
        ' Observaciones is an Object so DBNull.Value can be sent for empty notes; the description
        ' is cut at 60 characters and the notes at 100.
        Comando.Parameters.Add("@Observaciones", SqlDbType.NVarChar, 100).Value = Observaciones
        ' Names must match each procedure's declared parameters: the insert sends the user as
        ' @Actualizo, while the update sends it as @ActualizadoPor.
        Comando.Parameters.Add("@Actualizo", SqlDbType.NVarChar, 15).Value = UsuarioAGrabar
        ' The date is sent as fixed-length Char(10), so a 12-character string is sent as its first
        ' 10 characters only.
        Comando.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeAcualizacion

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    Public Function RegrabarDatosFamilia(ByVal BdD As String, ByVal Srvr As String, ByVal Departamento As Integer, ByVal Familia As Integer, ByVal Descripcion As String, ByVal Observaciones As Object, ByVal UsuarioAGrabar As String, ByVal FechaDeAcualizacion As String) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarFamilias")

        Comando.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        Comando.Parameters.Add("@Familia", SqlDbType.Int).Value = Familia
        Comando.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 60).Value = Descripcion
        Comando.Parameters.Add("@Observaciones", SqlDbType.NVarChar, 100).Value = Observaciones
        Comando.Parameters.Add("@ActualizadoPor", SqlDbType.NVarChar, 15).Value = UsuarioAGrabar
        Comando.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeAcualizacion

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' This method catches failures during execution. It closes the connection and returns Nothing
    ''' instead of raising an exception, so callers must test for Nothing before reading.
    ''' </summary>
    Public Function BorrarFamilias(ByVal BdD As String, ByVal Srvr As String, ByVal Departamento As Integer, ByVal Familia As Integer) As SqlDataReader
        Dim RegistrosAfectador As SqlDataReader = Nothing
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_BorrarFamilia")

        Comando.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        Comando.Parameters.Add("@Familia", SqlDbType.Int).Value = Familia

        AbrirConexion(Conexion)
        Try
            RegistrosAfectador = Comando.ExecuteReader(CommandBehavior.CloseConnection)
        Catch Ex As Exception
            Conexion.Close()
        End Try
        Return RegistrosAfectador

    End Function
End Class
