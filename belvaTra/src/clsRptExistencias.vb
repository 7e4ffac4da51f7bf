Imports evdeRia

''' <summary>
''' Builds the data behind the stock report: the stock rows (Lista) of one store, of the products
''' whose description starts with Letra ("" is all of them), of one product or all (Producto 0) and of
''' one brand or all (Marca 0), sorted by description (Orden "D") or by code ("P").
''' </summary>
Friend Class clsRptExistencias
    ''' <summary>
    ''' Devuelve el contenido de un DataSet para la creación del Reporte
    ''' </summary>
    ''' <returns>DataSet</returns>
    Public Function DSExistencias(ByVal Letra As String, ByVal Almacen As Integer, ByVal Producto As Integer, ByVal Orden As String, ByVal Marca As Integer) As DataSet
        Dim DS As New DataSet
        Dim oCnxAVI As New clsCorteDeCaja
        'Abre conexión con la base que usó la última consulta
        Using cnx As New SqlClient.SqlConnection(oCnxAVI.ConexionAVI)
            Dim SDA As New SqlClient.SqlDataAdapter
            Dim CMD As New SqlClient.SqlCommand
            CMD.Connection = cnx
            CMD.CommandType = CommandType.StoredProcedure
            'Establece el SP que devuelve las existencias
            CMD.CommandText = "sp_RptExistencias"
            With CMD.Parameters
                .Add("@Letra", SqlDbType.NVarChar, 10).Value = Letra
                .Add("@Almacen", SqlDbType.Int).Value = Almacen
                .Add("@Producto", SqlDbType.Int).Value = Producto
                .Add("@Marca", SqlDbType.Int).Value = Marca
                .Add("@Orden", SqlDbType.NVarChar, 1).Value = Orden
            End With
            SDA.SelectCommand = CMD
            SDA.Fill(DS, "Lista")
        End Using
        Return DS
    End Function
End Class
