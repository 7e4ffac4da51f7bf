Imports evdeRia

''' <summary>
''' Builds the data behind the daily sales report: the store's data (Encabezado) and its sales of a
''' date range (Reporte), for one register or all (Caja 0), one customer or all (Cliente 0), and
''' invoiced (Pagadas 1), not invoiced (0) or all of them (2).
''' </summary>
Friend Class DSVentasDiarias
    ''' <summary>
    ''' Devuelve el contenido de un DataSet para la creación del Reporte
    ''' </summary>
    ''' <param name="FechaDesde">Primer día del reporte en formato yyyy/MM/dd</param>
    ''' <param name="FechaHasta">Último día del reporte en formato yyyy/MM/dd</param>
    ''' <returns>DataSet</returns>
    Public Function DSVentas(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String,
                             ByVal Cliente As Integer, ByVal Pagadas As Integer) As DataSet
        Dim DS As New DataSet
        Dim oCnxAVI As New clsCorteDeCaja
        'Abre conexión con la base que usó la última consulta
        Using cnx As New SqlClient.SqlConnection(oCnxAVI.ConexionAVI)
            Dim SDA As New SqlClient.SqlDataAdapter
            Dim CMD As New SqlClient.SqlCommand
            CMD.Connection = cnx
            CMD.CommandType = CommandType.StoredProcedure
            'Establece el SP que devuelve el Encabezado
            CMD.CommandText = "sp_DatosAlmacen"
            CMD.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            SDA.SelectCommand = CMD
            SDA.Fill(DS, "Encabezado")
            'Establece el SP que devuelve las ventas del periodo
            CMD.CommandText = "sp_RVDVentasDiarias"
            With CMD.Parameters
                .Add("@Caja", SqlDbType.Int).Value = Caja
                .Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = FechaDesde
                .Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = FechaHasta
                .Add("@Cliente", SqlDbType.Int).Value = Cliente
                .Add("@Facturadas", SqlDbType.Int).Value = Pagadas
            End With
            SDA.Fill(DS, "Reporte")
        End Using
        Return DS
    End Function
End Class
