' Reads, inserts, updates and deletes departments through four stored procedures, each returning
' an open SqlDataReader. Every method follows the same order: store BdD and Srvr in BaseDeDatos
' and Server, call PrepararConexion, call PrepararComandoPA, bind the parameters, call
' AbrirConexion and execute. BaseDeDatos and Server are not locals, so each call replaces the
' values left by the previous call.
Option Explicit On
Imports System.Data.SqlClient

Public Class clsMantDepartamentos

    Public Function ConsultaDatosDepartamento(ByVal BdD As String, ByVal Srvr As String, ByVal Departamento As Long) As SqlClient.SqlDataReader
        Dim oCnn As New SqlConnection
        Dim oCmm As New SqlCommand

        ' Both variables are Nothing when they are passed on, so the Parameters.Add calls below
        ' only work if PrepararComandoPA assigns oCmm.
        oCnn = Nothing
        oCmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCnn)
        PrepararComandoPA(oCnn, oCmm, "sp_DatosDepartamento")
        ' Departamento is a Long but is bound as a 32-bit Int, so only values within the Int32
        ' range can be sent.
        oCmm.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento

        AbrirConexion(oCnn)
        ' Unlike the other three methods, this reader comes from EjecutarLector rather than
        ' ExecuteReader with CloseConnection, so when the connection closes depends on that
        ' helper.
        ConsultaDatosDepartamento = EjecutarLector(oCmm)
    End Function

    Public Function GrabarDatosDepartamento(ByVal BdD As String, ByVal Srvr As String, ByVal Descripcion As String, ByVal Observaciones As String, ByVal UsuarioAGrabar As String, ByVal FechaDeAcualizacion As String) As SqlClient.SqlDataReader
        Dim oCnn As New SqlConnection
        Dim oCmm As New SqlCommand

        oCnn = Nothing
        oCmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCnn)
        PrepararComandoPA(oCnn, oCmm, "sp_GrabarDepartamento")
        ' Because a Size is set, longer text is cut to fit: a 75-character description reaches the
        ' procedure as its first 60 characters, and Observaciones is cut to 100.
        oCmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 60).Value = Descripcion
        oCmm.Parameters.Add("@Observaciones", SqlDbType.NVarChar, 100).Value = Observaciones
        oCmm.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = UsuarioAGrabar
        oCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeAcualizacion

        AbrirConexion(oCnn)
        ' CloseConnection ties the connection to the returned reader. Closing or disposing the
        ' reader is what closes the connection opened by AbrirConexion, so the caller must do it.
        GrabarDatosDepartamento = oCmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function RegrabarDatosDepartamento(ByVal BdD As String, ByVal Srvr As String, ByVal Departamento As Integer, ByVal Descripcion As String, ByVal Observaciones As String, ByVal UsuarioAGrabar As String, ByVal FechaDeAcualizacion As String) As SqlClient.SqlDataReader
        Dim oCnn As New SqlConnection
        Dim oCmm As New SqlCommand

        oCnn = Nothing
        oCmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCnn)
        PrepararComandoPA(oCnn, oCmm, "sp_RegrabarDepartamento")
        oCmm.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento
        oCmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 60).Value = Descripcion
        oCmm.Parameters.Add("@Observaciones", SqlDbType.NVarChar, 100).Value = Observaciones
        oCmm.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = UsuarioAGrabar
        oCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = FechaDeAcualizacion

        AbrirConexion(oCnn)
        RegrabarDatosDepartamento = oCmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function BorrarDatosDepartamento(ByVal BdD As String, ByVal Srvr As String, ByVal Departamento As Integer) As SqlClient.SqlDataReader
        Dim oCnn As New SqlConnection
        Dim oCmm As New SqlCommand

        oCnn = Nothing
        oCmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCnn)
        PrepararComandoPA(oCnn, oCmm, "sp_BorrarDepartamento")
        oCmm.Parameters.Add("@Departamento", SqlDbType.Int).Value = Departamento

        AbrirConexion(oCnn)
        BorrarDatosDepartamento = oCmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
