' Loads complete note data for a sale or for a credit payment into a disconnected DataSet. Each
' method sets BaseDeDatos and Server and lets PrepararConexion build a connection only to read its
' connection string. It then runs the stored procedure on a fresh connection owned by a Using
' block, so the returned DataSet needs no open connection.
Imports System.Data.SqlClient
Imports System.Data

Public Class clsConsNotas

    Public Function DSNotaPorVenta(ByVal BDD As String, ByVal SVR As String, ByVal Almacen As Integer,
                                   ByVal Caja As Integer, ByVal Operacion As Long) As DataSet

        Dim DSN As New DataSet
        Dim CnxN As New SqlClient.SqlConnection
        BaseDeDatos = BDD
        Server = SVR
        PrepararConexion(CnxN)
        ' Return leaves this block, which disposes the connection; Fill opens and closes it on its
        ' own, and the filled DataSet remains usable afterwards.
        Using CnxUso As New SqlClient.SqlConnection(CnxN.ConnectionString)
            Dim DaN As New SqlClient.SqlDataAdapter
            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = CnxUso
            cmd.CommandType = CommandType.StoredProcedure
            ' Allows 60 seconds before the command times out, twice the SqlCommand default of 30.
            cmd.CommandTimeout = 60
            cmd.CommandText = "sp_TicketDeVentaDatosCompletos"
            cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
            ' Operacion is sent as BigInt, matching its Long type, while Almacen and Caja are Int.
            cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
            DaN.SelectCommand = cmd
            ' If the procedure returns several result sets, Fill names the tables Nota, Nota1,
            ' Nota2 and so on.
            DaN.Fill(DSN, "Nota")
            Return DSN
        End Using

    End Function

    ''' <summary>
    ''' Follows the same flow as DSNotaPorVenta, keyed by credit and payment number against
    ''' sp_NotaPorCreditoDatosCompletos.
    ''' </summary>
    Public Function DSNotaPorAbono(ByVal BDD As String, ByVal SVR As String, ByVal Credito As Integer,
                                   ByVal NumeroDeAbono As Integer) As DataSet

        Dim DSN As New DataSet
        Dim CnxN As New SqlClient.SqlConnection
        BaseDeDatos = BDD
        Server = SVR
        PrepararConexion(CnxN)
        Using CnxUso As New SqlClient.SqlConnection(CnxN.ConnectionString)
            Dim DaN As New SqlClient.SqlDataAdapter
            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = CnxUso
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandTimeout = 60
            cmd.CommandText = "sp_NotaPorCreditoDatosCompletos"
            cmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
            cmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
            DaN.SelectCommand = cmd
            DaN.Fill(DSN, "Nota")
            Return DSN
        End Using

    End Function

End Class
