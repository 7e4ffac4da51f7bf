''' <summary>
''' Deshace lo grabado para el comprobante de pago (PPD) de un abono de un crédito cuando el
''' timbrado falla. Cada función regresa la fila de su procedimiento con la columna Resultado.
''' </summary>
Public Class clsRollBackFactura
    Public Function RollBackFactura33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_RollBackFactura33PPD")
        cmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function RollBackFactura40PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_RollBackFactura40PPD")
        cmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        cmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        AbrirConexion(cnn)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
