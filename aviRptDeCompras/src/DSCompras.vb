Imports evdeRia

''' <summary>
''' Builds the data behind the purchases report (table Reporte): the suppliers' bills (accounts payable) of a date range,
''' of one supplier or of all of them.
''' </summary>
Friend Class DSCompras
    ''' <summary>
    ''' Devuelve las compras a un proveedor en el periodo para la creación del Reporte
    ''' </summary>
    ''' <param name="FechaDesde">Primer día del reporte en formato yyyy-MM-dd</param>
    ''' <param name="FechaHasta">Último día del reporte en formato yyyy-MM-dd</param>
    ''' <returns>DataSet</returns>
    Public Function DSComprasXP(ByVal Proveedor As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As DataSet
        Return Llenar("sp_RDCComprasXProveedor", Proveedor, FechaDesde, FechaHasta)
    End Function
    ''' <summary>
    ''' Devuelve las compras a todos los proveedores en el periodo para la creación del Reporte
    ''' </summary>
    Public Function DSComprasXF(ByVal FechaDesde As String, ByVal FechaHasta As String) As DataSet
        Return Llenar("sp_RDCComprasXFecha", Nothing, FechaDesde, FechaHasta)
    End Function
    Private Function Llenar(ByVal SP As String, ByVal Proveedor As Object, ByVal FechaDesde As String, ByVal FechaHasta As String) As DataSet
        Dim DS As New DataSet
        Dim oCnxAVI As New clsCorteDeCaja
        'Abre conexión con la base que usó la última consulta
        Using cnx As New SqlClient.SqlConnection(oCnxAVI.ConexionAVI)
            Dim CMD As New SqlClient.SqlCommand(SP, cnx)
            CMD.CommandType = CommandType.StoredProcedure
            With CMD.Parameters
                If Proveedor IsNot Nothing Then .Add("@Proveedor", SqlDbType.Int).Value = Proveedor
                .Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = FechaDesde
                .Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = FechaHasta
            End With
            Dim SDA As New SqlClient.SqlDataAdapter(CMD)
            SDA.Fill(DS, "Reporte")
        End Using
        Return DS
    End Function
End Class
