' Provides two legend lookups, sp_LeyendasPorNumero and sp_LeyendasPorNombre. Each sets
' BaseDeDatos and Server, prepares and opens the connection, and returns a reader without adding
' any parameter to the command.
Imports System.Data.SqlClient

Public Class clsConsLeyendas

    Public Function ConsultaLeyendasPorNumero(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Long) As SqlDataReader

        Dim CnxL As New SqlConnection
        Dim cmdL As New SqlCommand

        CnxL = Nothing
        cmdL = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxL)
        PrepararComandoPA(CnxL, cmdL, "sp_LeyendasPorNumero")

        AbrirConexion(CnxL)

        ' The caller must close the returned reader; CommandBehavior.CloseConnection makes that
        ' close the connection too.
        Return cmdL.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Public Function ConsultaLeyendasPorNombre(ByVal BdD As String, ByVal Srvr As String, ByVal Grupo As Long) As SqlDataReader

        Dim CnxL As New SqlConnection
        Dim cmdL As New SqlCommand

        CnxL = Nothing
        cmdL = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxL)
        PrepararComandoPA(CnxL, cmdL, "sp_LeyendasPorNombre")

        AbrirConexion(CnxL)

        Return cmdL.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

End Class
