' Runs sp_MarcasPorNumero or sp_MarcasPorNombre with no parameters. Each sets BaseDeDatos and
' Server, prepares command and connection, opens the connection, and returns a reader.
Imports System.Data.SqlClient

Public Class clsConsMarcas

    Public Function ConsultaMarcasPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader

        Dim CnxL As New SqlConnection
        Dim cmdL As New SqlCommand

        CnxL = Nothing
        cmdL = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxL)
        PrepararComandoPA(CnxL, cmdL, "sp_MarcasPorNumero")

        AbrirConexion(CnxL)

        ' Closing the returned reader also closes its connection, because the reader was opened
        ' with CommandBehavior.CloseConnection.
        Return cmdL.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Public Function ConsultaMarcasPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader

        Dim CnxL As New SqlConnection
        Dim cmdL As New SqlCommand

        CnxL = Nothing
        cmdL = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxL)
        PrepararComandoPA(CnxL, cmdL, "sp_MarcasPorNombre")

        AbrirConexion(CnxL)

        Return cmdL.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

End Class
