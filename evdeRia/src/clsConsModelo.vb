' Runs sp_ModelosPorNumero or sp_ModelosPorNombre with no parameters. Each follows the shared
' sequence: set BaseDeDatos and Server, prepare, open, then execute into a reader.
Imports System.Data.SqlClient

Public Class clsConsModelo

    Public Function ConsultaModelosPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader

        Dim CnxL As New SqlConnection
        Dim cmdL As New SqlCommand

        CnxL = Nothing
        cmdL = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxL)
        PrepararComandoPA(CnxL, cmdL, "sp_ModelosPorNumero")

        AbrirConexion(CnxL)

        ' The caller owns the returned reader; closing it also closes the connection, through
        ' CommandBehavior.CloseConnection.
        Return cmdL.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

    Public Function ConsultaModelosPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader

        Dim CnxL As New SqlConnection
        Dim cmdL As New SqlCommand

        CnxL = Nothing
        cmdL = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(CnxL)
        PrepararComandoPA(CnxL, cmdL, "sp_ModelosPorNombre")

        AbrirConexion(CnxL)

        Return cmdL.ExecuteReader(CommandBehavior.CloseConnection)

    End Function

End Class
