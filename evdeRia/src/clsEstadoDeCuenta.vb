''' <summary>
''' Builds a DataSet for one Cliente and date range by running five stored procedures in a fixed
''' order and filling one named table from each. One command and adapter are reused, so all five
''' receive the same three parameters.
''' </summary>
Public Class clsEstadoDeCuenta
    Public Function EstadoDeCuentaPorCliente(ByVal BdD As String, ByVal Srvr As String, _
                                      ByVal Cliente As Integer, ByVal FecDsd As String, _
                                      ByVal FecHst As String) As DataSet
        Dim Ds As New DataSet
        Dim Dtc As New SqlClient.SqlConnection

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Dtc)
        ' The working connection is built from Dtc.ConnectionString as it stands after
        ' PrepararConexion, and is disposed when the Using block ends, including on the Return
        ' inside it.
        Using DtsConexion As New SqlClient.SqlConnection(Dtc.ConnectionString)
            Dim Da As New SqlClient.SqlDataAdapter
            Dim Cmd As New SqlClient.SqlCommand

            Cmd.Connection = DtsConexion
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandTimeout = 60

            With Cmd

                .CommandText = "sp_EDCSaldoAnteriorAlPeriodo"
                .Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
                .Parameters.Add("@FechaDesde", SqlDbType.Char, 10).Value = FecDsd
                .Parameters.Add("@FechaHasta", SqlDbType.Char, 10).Value = FecHst
                Da.SelectCommand = Cmd
                ' Fill opens the closed connection itself and closes it again after each call.
                Da.Fill(Ds, "SaldoAnterior")

                ' Only CommandText changes; the parameters added above stay on Cmd and go to this
                ' procedure too.
                .CommandText = "sp_EDCDetalleDeVentas"
                Da.SelectCommand = Cmd
                Da.Fill(Ds, "Detalle")

                .CommandText = "sp_EDCSaldoDelPeriodo"
                Da.SelectCommand = Cmd
                Da.Fill(Ds, "SaldoActual")

                .CommandText = "sp_EDCSaldoPosteriorAlPeriodo"
                Da.SelectCommand = Cmd
                Da.Fill(Ds, "SaldoPosterior")

                .CommandText = "sp_EDCSaldoGlobal"
                Da.SelectCommand = Cmd
                Da.Fill(Ds, "SaldoGlobal")

            End With

            ' The DataSet is disconnected, so its tables stay readable after the connection is
            ' disposed.
            Return Ds
        End Using

    End Function
End Class
