''' <summary>
''' Registra la addenda RENMENO de una factura (Folio y Serie): encabezado, detalle, descuento e
''' impuestos (R retenidos, T trasladados). Cada función regresa la tabla Resultado de su procedimiento.
''' </summary>
Public Class clsAddendaRenmeno
    ''' <summary>
    ''' Registers the invoice header for the addenda. Fecha goes as NVarChar(10), so the caller
    ''' formats it first; a "yyyy-MM-dd" text such as "2024-03-15" fits exactly. A string longer
    ''' than its parameter size is cut to that size when sent. Subtotal and Total stay Double and
    ''' travel as SQL float.
    ''' </summary>
    Public Function DSRegistrarAddenda(BdD As String, Srvr As String, Folio As Integer, Serie As String, Version As String,
                                       TipoDocumento As String, Fecha As String, OrdenCompra As String, Referencia1 As String,
                                       Referencia2 As String, TipoMoneda As String, TipoCambio As String, ImporteConLetra As String,
                                       CodigoProveedor As String, PlantaEntrega As String, Calle As String, NoExterior As String,
                                       NoInterior As String, CodigoPostal As String, Subtotal As Double, Total As Double) As DataSet
        ' The command has no connection or procedure name yet. Only its parameters are filled
        ' here, and Registrar completes the command.
        Dim Cmd As New SqlClient.SqlCommand
        With Cmd.Parameters
            .Add("@Folio", SqlDbType.Int).Value = Folio
            .Add("@Serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
            .Add("@Version", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(Version, True)
            .Add("@TipoDocumento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(TipoDocumento, True)
            .Add("@Fecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(Fecha, True)
            .Add("@OrdenCompra", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(OrdenCompra, True)
            .Add("@Referencia1", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Referencia1, True)
            .Add("@Referencia2", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Referencia2, True)
            .Add("@TipoMoneda", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoMoneda, True)
            .Add("@TipoCambio", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(TipoCambio, True)
            .Add("@ImporteConLetra", SqlDbType.NVarChar, 500).Value = oProcGenerales.ValidaNulosCampoA(ImporteConLetra, True)
            .Add("@CodigoProveedor", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CodigoProveedor, True)
            .Add("@PlantaEntrega", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PlantaEntrega, True)
            .Add("@Calle", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(Calle, True)
            .Add("@NoExterior", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoExterior, True)
            .Add("@NoInterior", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoInterior, True)
            .Add("@CodigoPostal", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(CodigoPostal, True)
            .Add("@Subtotal", SqlDbType.Float).Value = Subtotal
            .Add("@Total", SqlDbType.Float).Value = Total
        End With
        ' Parameters are matched to the procedure by name, so each "@" name must match the
        ' procedure's own parameter names.
        Return Registrar(BdD, Srvr, Cmd, "sp_RENMENORegistrarAddenda")
    End Function

    ''' <summary>
    ''' Registers one article line, keyed by Folio and Serie like the header. NoLineaArticulo is
    ''' text, so the caller supplies the line number already converted.
    ''' </summary>
    Public Function DSRegistrarAddenda02(BdD As String, Srvr As String, Folio As Integer, Serie As String, NoLineaArticulo As String,
                                         CodigoArticulo As String, Descripcion As String, Unidad As String, Cantidad As Double,
                                         PrecioSinIVA As Double, PrecioConIVA As Double, ImporteSinIVA As Double, ImporteConIVA As Double) As DataSet
        Dim Cmd As New SqlClient.SqlCommand
        With Cmd.Parameters
            .Add("@Folio", SqlDbType.Int).Value = Folio
            .Add("@Serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
            .Add("@NoLineaArticulo", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(NoLineaArticulo, True)
            .Add("@CodigoArticulo", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CodigoArticulo, True)
            .Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
            .Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Unidad, True)
            .Add("@Cantidad", SqlDbType.Float).Value = Cantidad
            .Add("@PrecioSinIVA", SqlDbType.Float).Value = PrecioSinIVA
            .Add("@PrecioConIVA", SqlDbType.Float).Value = PrecioConIVA
            .Add("@ImporteSinIVA", SqlDbType.Float).Value = ImporteSinIVA
            .Add("@ImporteConIVA", SqlDbType.Float).Value = ImporteConIVA
        End With
        Return Registrar(BdD, Srvr, Cmd, "sp_RENMENORegistrarAddenda02")
    End Function

    Public Function DSRegistrarAddenda03(BdD As String, Srvr As String, Folio As Integer, Serie As String, Tipo As String,
                                         Descripcion As String, Importe As Double) As DataSet
        ' Parameters are built the same way as in the header call: text goes through
        ' ValidaNulosCampoA, and numbers are passed as they are.
        Dim Cmd As New SqlClient.SqlCommand
        With Cmd.Parameters
            .Add("@Folio", SqlDbType.Int).Value = Folio
            .Add("@Serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
            .Add("@Tipo", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Tipo, True)
            .Add("@Descripcion", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
            .Add("@Importe", SqlDbType.Float).Value = Importe
        End With
        Return Registrar(BdD, Srvr, Cmd, "sp_RENMENORegistrarAddenda03")
    End Function

    ''' <summary>
    ''' TipoDeImpuesto es "R" (retención) o "T" (traslado); Secuencia numera los dos juntos.
    ''' </summary>
    Public Function DSRegistrarAddenda04(BdD As String, Srvr As String, Folio As Integer, Secuencia As Integer, Serie As String,
                                         TipoDeImpuesto As String, Tipo As String, Tasa As String, Importe As Double) As DataSet
        ' Folio, Serie and Secuencia together place this tax among the "R" and "T" rows of one
        ' invoice.
        Dim Cmd As New SqlClient.SqlCommand
        With Cmd.Parameters
            .Add("@Folio", SqlDbType.Int).Value = Folio
            .Add("@Secuencia", SqlDbType.Int).Value = Secuencia
            .Add("@Serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(Serie, True)
            ' This is the only text value here that skips ValidaNulosCampoA. With size 1, "R" or
            ' "T" passes whole, and a longer value is sent as its first character.
            .Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
            .Add("@Tipo", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Tipo, True)
            .Add("@Tasa", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(Tasa, True)
            .Add("@Importe", SqlDbType.Float).Value = Importe
        End With
        Return Registrar(BdD, Srvr, Cmd, "sp_RENMENORegistrarAddenda04")
    End Function

    ''' <summary>
    ''' Corre el procedimiento con los parámetros de Cmd y llena la tabla Resultado.
    ''' </summary>
    Private Function Registrar(BdD As String, Srvr As String, Cmd As SqlClient.SqlCommand, Procedimiento As String) As DataSet
        ' Every public call in this class ends here, so a change to timeout, command type or table
        ' name affects all four procedures at once.
        Dim Ds As New DataSet
        Dim ConexMod As New SqlClient.SqlConnection

        ' PrepararConexion gets no database or server argument, so these shared values must be set
        ' before it runs. Each call here overwrites what the previous call left.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(ConexMod)
        ' ConexMod only supplies the connection string built by PrepararConexion. The connection
        ' that actually runs the command is created here, and Using disposes it even when Fill
        ' throws.
        Using Conexion As New SqlClient.SqlConnection(ConexMod.ConnectionString)
            With Cmd
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                ' Allows 60 seconds instead of the default 30 before the command times out.
                .CommandTimeout = 60
                .CommandText = Procedimiento
            End With
            Dim AdpMod As New SqlClient.SqlDataAdapter(Cmd)
            ' Fill opens the closed connection and closes it again when done. Rows go into a table
            ' named "Resultado". Extra result sets become "Resultado1", "Resultado2" and so on. If
            ' the procedure returns no result set, no table is added.
            AdpMod.Fill(Ds, "Resultado")
        End Using
        ' The DataSet holds its own copy of the rows, so it stays readable after the connection
        ' above is disposed.
        Return Ds
    End Function
End Class
