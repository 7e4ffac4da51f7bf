' Reads presentations from SQL Server through two parameterless stored procedures, and each method
' returns an open SqlDataReader. Both methods overwrite the shared BaseDeDatos and Server values
' first, then build, open and execute through PrepararConexion, PrepararComandoPA and
' AbrirConexion. They use CommandBehavior.CloseConnection, so the caller must close the reader to
' free the connection.
Imports System.Data.SqlClient

Public Class clsConsPresentacion

    Public Function ConsultaPresentacionesPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_PresentacionesPorNumero")
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

        ConsultaPresentacionesPorNumero = odtr

    End Function

    Public Function ConsultaPresentacionesPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_PresentacionesPorNombre")
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

        ConsultaPresentacionesPorNombre = odtr

    End Function


End Class
