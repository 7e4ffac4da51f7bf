' Reads time periods from SQL Server through two parameterless stored procedures, and each method
' returns an open SqlDataReader. Both methods overwrite the shared BaseDeDatos and Server values
' first, then build, open and execute through PrepararConexion, PrepararComandoPA and
' AbrirConexion. They execute with CommandBehavior.CloseConnection, so closing the reader releases
' the connection.
Imports System.Data.SqlClient

Public Class clsConsPerTiempo

    Public Function ConsultaPeriodosDeTiempoPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_PeriodosDeTiempoPorNumero")
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

        ConsultaPeriodosDeTiempoPorNumero = odtr

    End Function

    Public Function ConsultaPeriodosDeTiempoPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim oConn As New SqlClient.SqlConnection
        Dim ocmm As New SqlClient.SqlCommand
        Dim odtr As SqlDataReader
        oConn = Nothing
        ocmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConn)
        PrepararComandoPA(oConn, ocmm, "sp_PeriodosDeTiempoPorNombre")
        AbrirConexion(oConn)
        odtr = ocmm.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

        ConsultaPeriodosDeTiempoPorNombre = odtr

    End Function


End Class
