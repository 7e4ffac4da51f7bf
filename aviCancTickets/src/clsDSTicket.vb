Imports evdeRia

''' <summary>
''' Arma los datos del ticket de una venta para el reporte (rptTicket58.rpt / rptTicket.rpt): el membrete de la caja
''' (Membrete), los renglones de la venta (Detalle), sus totales (Impuestos) y la leyenda de la caja (Leyenda).
''' </summary>
Friend Class clsDSTicket
    ''' <summary>
    ''' Devuelve el contenido de un DataSet para la creación del Ticket
    ''' </summary>
    ''' <returns>DataSet</returns>
    Public Function DSTicket(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As DataSet
        Dim DS As New DataSet
        Dim DatosDeLaCaja As New DataTable
        Dim Membrete As Integer = 0
        Dim Leyenda As Integer = 0
        Dim oCnxAVI As New clsCorteDeCaja
        'Abre conexión con la base que usó la última consulta
        Using cnx As New SqlClient.SqlConnection(oCnxAVI.ConexionAVI)
            Dim SDA As New SqlClient.SqlDataAdapter
            Dim CMD As New SqlClient.SqlCommand
            CMD.Connection = cnx
            CMD.CommandType = CommandType.StoredProcedure
            SDA.SelectCommand = CMD
            'El membrete y la leyenda son los que la caja tiene para sus tickets
            CMD.CommandText = "sp_DatosDeLaCaja"
            CMD.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            CMD.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
            SDA.Fill(DatosDeLaCaja)
            If DatosDeLaCaja.Rows.Count > 0 Then
                If Not IsDBNull(DatosDeLaCaja.Rows(0)("Membrete")) Then Membrete = DatosDeLaCaja.Rows(0)("Membrete")
                If Not IsDBNull(DatosDeLaCaja.Rows(0)("Leyenda")) Then Leyenda = DatosDeLaCaja.Rows(0)("Leyenda")
            End If
            'Renglones del membrete
            CMD.CommandText = "sp_TicketEncabezado"
            CMD.Parameters.Clear()
            CMD.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
            CMD.Parameters.Add("@Membrete", SqlDbType.Int).Value = Membrete
            SDA.Fill(DS, "Membrete")
            'Renglones de la venta con sus datos generales
            CMD.CommandText = "sp_DatosVenta"
            CMD.Parameters.Clear()
            CMD.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            CMD.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
            CMD.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
            SDA.Fill(DS, "Detalle")
            'Totales de la venta
            CMD.CommandText = "sp_TicketTotalesVenta"
            SDA.Fill(DS, "Impuestos")
            'Renglones de la leyenda
            CMD.CommandText = "sp_TicketLeyenda"
            CMD.Parameters.Clear()
            CMD.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
            CMD.Parameters.Add("@Leyenda", SqlDbType.Int).Value = Leyenda
            SDA.Fill(DS, "Leyenda")
        End Using
        Return DS
    End Function
End Class
