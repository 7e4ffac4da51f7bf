''' <summary>
''' Runs sp_CCValesDeCaja for one Almacen and Caja, a Fecha and a range from HoraDesde to HoraHasta.
''' It returns an open reader, and closing that reader also closes the connection.
''' </summary>
Public Class clsConsValesDeCaja

    Public Function ConsultaValesDeCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Fecha As String, ByVal HoraDesde As String, ByVal HoraHasta As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_CCValesDeCaja")

        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Dates and times go as text, so their format is up to the caller. A time such as 14:30:00
        ' uses exactly the 8 characters allowed.
        Comando.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        Comando.Parameters.Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = HoraDesde
        Comando.Parameters.Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = HoraHasta

        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
