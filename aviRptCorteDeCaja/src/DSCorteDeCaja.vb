Imports evdeRia

''' <summary>
''' Builds the data behind the closing report: one table per stored procedure, all for one register,
''' date and hour range.
''' </summary>
Friend Class DSCorteDeCaja
    ''' <summary>
    ''' Devuelve el contenido de un DsSet para la creaci¾n del Reporte
    ''' </summary>
    ''' <param name="Almacen">Almacen que generß  la informaci¾n del Reporte</param>
    ''' <param name="Fecha">Fecha de generaci¾n del Reporte en Formato Caracter</param>
    ''' <returns>DataSet</returns>
    Public Function DSCorte(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Fecha As String, Optional ByVal Cajero As Object = Nothing,
                            Optional ByVal HoraDesde As Object = Nothing, Optional ByVal HoraHasta As Object = Nothing) As DataSet
        ' Fill names each table ("Encabezado", "FDC" and so on), and callers find each result by
        ' that name. Renaming one changes the returned DataSet.
        Dim DS As New DataSet
        Dim oCnxAVI As New clsCorteDeCaja
        'Abre conexi¾n con base AVI5
        Using cnx As New SqlClient.SqlConnection(oCnxAVI.ConexionAVI)
            'Crea un nuevo adaptador
            Dim SDA As New SqlClient.SqlDataAdapter
            'Crea un comando para llamar al SP
            Dim CMD As New SqlClient.SqlCommand
            ' The connection is never opened here, so each Fill opens and closes it itself.
            CMD.Connection = cnx
            CMD.CommandType = CommandType.StoredProcedure
            'Establece el SP que devuelve el Encabezado
            CMD.CommandText = "sp_DatosAlmacen"
            With CMD.Parameters
                .Add("@Almacen", SqlDbType.Int).Value = Almacen
            End With
            'Establece el SqlCommand del Adaptador
            SDA.SelectCommand = CMD
            'Llenar la Tabla Encabezado
            SDA.Fill(DS, "Encabezado")
            'Establece el SP que devuelve el Detalle
            CMD.CommandText = "sp_CDCFondoDeCaja"
            ' These are added once and stay on CMD together with @Almacen, so every procedure from
            ' here to sp_CDCEfectivoAEntregar receives all five and must declare them.
            With CMD.Parameters
                .Add("@Caja", SqlDbType.Int).Value = Caja
                ' Size 10 fits exactly the ten characters of a "yyyy-MM-dd" date. The hours get 8
                ' for "HH:mm:ss".
                .Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
                .Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = oProcGrales.ValidaNulosCampoA(HoraDesde, True)
                .Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = oProcGrales.ValidaNulosCampoA(HoraHasta, True)
            End With
            'Establece el SqlCommand del Adaptador
            SDA.SelectCommand = CMD
            'Llenar la Tabla 1
            SDA.Fill(DS, "FDC")
            'Establece el SP que devuelve vales de caja
            CMD.CommandText = "sp_CDCValesDeCaja"
            'Establece el SqlCommand del Adaptador
            SDA.SelectCommand = CMD
            'Llenar la Tabla 1
            SDA.Fill(DS, "VDC")
            'Establece el SP que devuelve Abonos a Crķditos
            CMD.CommandText = "sp_CDCAbonosACreditos"
            'Establece el SqlCommand del Adaptador
            SDA.SelectCommand = CMD
            'Llenar la Tabla 1
            SDA.Fill(DS, "AAC")
            'Establece el SP que devuelve DDP
            CMD.CommandText = "sp_CDCDetalleDePagos"
            'Establece el SqlCommand del Adaptador
            SDA.SelectCommand = CMD
            'Llenar la Tabla 1
            SDA.Fill(DS, "DDP")
            'Establece el SP que devuelve Detalle de Pagos de Crķditos a fecha de Corte
            CMD.CommandText = "sp_CDCDetalleDePagosACreditos"
            'Establece el SqlCommand del Adaptador
            SDA.SelectCommand = CMD
            'Llenar la Tabla 1
            SDA.Fill(DS, "DDPC")
            'Establece el SP que devuelve DDD
            CMD.CommandText = "sp_CDCDetalleDeDocumentos"
            'Establece el SqlCommand del Adaptador
            SDA.SelectCommand = CMD
            'Llenar la Tabla 1
            SDA.Fill(DS, "DDD")
            'Establece el SP que devuelve Tickets Cancelados
            CMD.CommandText = "sp_CDCTicketsCancelados"
            'Establece el SqlCommand del Adaptador
            SDA.SelectCommand = CMD
            'Llenar la Tabla 1
            SDA.Fill(DS, "TC")
            'Establece el SP que devuelve Efectivo a entregar
            CMD.CommandText = "sp_CDCEfectivoAEntregar"
            'Establece el SqlCommand del Adaptador
            SDA.SelectCommand = CMD
            'Llenar la Tabla 1
            SDA.Fill(DS, "EAE")
        End Using
        'DDD Crķditos
        Using cnx As New SqlClient.SqlConnection(oCnxAVI.ConexionAVI)
            'Crea un nuevo adaptador
            Dim SDA As New SqlClient.SqlDataAdapter
            'Crea un comando para llamar al SP
            Dim CMD As New SqlClient.SqlCommand
            CMD.Connection = cnx
            CMD.CommandType = CommandType.StoredProcedure
            'Establece el SP que devuelve DDD
            CMD.CommandText = "sp_CDCDetalleDeDocumentosACredito"
            ' A fresh command means this procedure gets only @Fecha and the hours. Reusing the
            ' first one would also send @Almacen and @Caja, so these documents are not filtered by
            ' store or register.
            With CMD.Parameters
                .Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
                .Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = oProcGrales.ValidaNulosCampoA(HoraDesde, True)
                .Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = oProcGrales.ValidaNulosCampoA(HoraHasta, True)
            End With
            'Establece el SqlCommand del Adaptador
            SDA.SelectCommand = CMD
            'Llenar la Tabla 1
            SDA.Fill(DS, "DDDC")
        End Using
        'Retorna el DataSet lleno
        Return DS
    End Function
End Class
