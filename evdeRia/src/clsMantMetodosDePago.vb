Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

''' <summary>
''' Reads payment methods through three stored procedures: the full list by description, the full
''' list by method, and one method by its code. Each method first stores the database and server
''' names in the shared BaseDeDatos and Server values, then prepares the connection and command,
''' opens and executes. The two list queries return readers opened with CloseConnection, which the
''' caller must close.
''' </summary>
Public Class clsMantMetodosDePago
    Public Function ConsultaMetodosDePagoPorDescripcion(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_DatosMetodosDePagoPorDescripcion")

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    Public Function ConsultaMetodosDePagoPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        ' This method and ConsultaDatosMetodoDePago use PrepararConexionSAT, while
        ' ConsultaMetodosDePagoPorDescripcion uses PrepararConexion. Swapping them changes which
        ' connection setup runs.
        PrepararConexionSAT(cnn)

        PrepararComandoPA(cnn, cmm, "sp_DatosMetodosDePagoPorMetodo")

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    Public Function ConsultaDatosMetodoDePago(ByVal BdD As String, ByVal Srvr As String, ByVal MetodoDePago As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexionSAT(cnn)

        PrepararComandoPA(cnn, cmm, "sp_DatosMetodoDePago")

        ' Char 3: a longer payment-method code is cut to three characters.
        cmm.Parameters.Add("@MetodoDePago", SqlDbType.Char, 3).Value = MetodoDePago

        AbrirConexion(cnn)

        ' This method alone uses EjecutarLector instead of ExecuteReader with CloseConnection, so
        ' when the connection closes depends on that helper.
        Return EjecutarLector(cmm)

    End Function
End Class
