' Runs sp_MembretesPorNumero or sp_MembretesPorNombre with no parameters. Each sets BaseDeDatos
' and Server, prepares and opens the connection, and hands back a live reader.
Imports System.Data.SqlClient

Public Class clsConsMembretes

    Public Function ConsultaMembretesPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader

        Dim CnxL As New SqlConnection
        Dim cmdL As New SqlCommand

        CnxL = Nothing
        cmdL = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxL)
        PrepararComandoPA(CnxL, cmdL, "sp_MembretesPorNumero")

        AbrirConexion(CnxL)

        ' The connection lives as long as this reader; CommandBehavior.CloseConnection closes it
        ' when the caller closes the reader.
        Return cmdL.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Public Function ConsultaMembretesPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader

        Dim CnxL As New SqlConnection
        Dim cmdL As New SqlCommand

        CnxL = Nothing
        cmdL = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxL)
        PrepararComandoPA(CnxL, cmdL, "sp_MembretesPorNombre")

        AbrirConexion(CnxL)

        Return cmdL.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

End Class
