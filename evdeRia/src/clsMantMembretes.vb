' Runs the stored procedures that query, create, rewrite, update by row and delete membrete
' records, in the same sequence as the other maintenance classes: set BaseDeDatos and Server,
' prepare connection and command, add parameters, open, return a reader. The query, row update and
' delete return readers opened with CommandBehavior.CloseConnection, which the caller must close
' to release the connection. The two save functions return what EjecutarLector gives, and both
' take the update date as a caller-supplied string instead of computing it.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Public Class clsMantMembretes

    ''' <summary>
    ''' Reads one membrete by its number; the caller owns the returned reader and its open
    ''' connection.
    ''' </summary>
    Public Function ConsultaDatosMembretes(ByVal BdD As String, ByVal Srvr As String, ByVal Membrete As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_DatosMembrete")

        cmm.Parameters.Add("@Membrete", SqlDbType.Int).Value = Membrete

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' No membrete number is sent, so the procedure decides the new record's key; the date arrives
    ''' from the caller as text instead of being formatted from the clock.
    ''' </summary>
    Public Function GrabarMembrete(ByVal BdD As String, ByVal Srvr As String, ByVal Descripcion As String, _
                                   ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_GrabarMembrete")

        ' Text parameters here are NChar, unlike the Char fields of the price list class;
        ' description, user and date are limited to 60, 15 and 10 characters, and longer values
        ' are cut.
        cmm.Parameters.Add("@Descripcion", SqlDbType.NChar, 60).Value = Descripcion
        cmm.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)

        Return EjecutarLector(cmm)

    End Function
    ''' <summary>
    ''' Same parameters as GrabarMembrete plus the membrete number that picks the record to rewrite.
    ''' </summary>
    Public Function RegrabarMembrete(ByVal BdD As String, ByVal Srvr As String, ByVal Membrete As Integer, ByVal Descripcion As String, _
                              ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_RegrabarMembrete")

        cmm.Parameters.Add("@Membrete", SqlDbType.Int).Value = Membrete
        cmm.Parameters.Add("@Descripcion", SqlDbType.NChar, 60).Value = Descripcion
        cmm.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)

        Return EjecutarLector(cmm)

    End Function
    ''' <summary>
    ''' Works on one row of a membrete, chosen by the pair of membrete number and row number.
    ''' </summary>
    Public Function ActualizarDatosMembrete(ByVal BdD As String, ByVal Srvr As String, ByVal Membrete As Integer, ByVal Renglon As Integer, ByVal Descripcion As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_ActualizarDatosMembrete")

        cmm.Parameters.Add("@Membrete", SqlDbType.Int).Value = Membrete
        cmm.Parameters.Add("@Renglon", SqlDbType.Int).Value = Renglon
        ' The row description allows 40 characters, fewer than the 60 used for the membrete's own
        ' description, so text that fits there may be cut here.
        cmm.Parameters.Add("@Descripcion", SqlDbType.NChar, 40).Value = Descripcion

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Removes a membrete by its number through sp_BorrarMembrete; the returned reader must still
    ''' be closed to free the connection.
    ''' </summary>
    Public Function BorrarDatosMembrete(ByVal BdD As String, ByVal Srvr As String, ByVal Membrete As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_BorrarMembrete")

        cmm.Parameters.Add("@Membrete", SqlDbType.Int).Value = Membrete

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
End Class
