' Wraps the quotation stored procedures. They list a warehouse's quotations (normal or cancelled,
' with or without a date range), read a quotation's header, detail and sale data, save headers,
' detail lines and per-product taxes, update client, seller and notes, and delete whole quotations
' or single lines. Most calls address a quotation by the pair Almacen and Operacion, bound as Int
' and BigInt. All but one method follow the same sequence: set BaseDeDatos and Server, call
' PrepararConexion, PrepararComandoPA, add parameters, call AbrirConexion, and return a reader
' opened with CommandBehavior.CloseConnection, so the connection stays open until the caller
' closes the reader. DSDatosCotizacion instead fills a DataSet from two procedures over a
' connection it opens and disposes itself.
Imports System.Data.SqlClient
Public Class clsMantCotizaciones
    ''' <summary>
    ''' Lists the quotations of one warehouse through sp_CotizacionesPorAlmacenNormales; the
    ''' Cancelados variant below differs only in the procedure name.
    ''' </summary>
    Public Function ConsultaCotizacionesPorAlmacenNormales(ByVal BdD As String, ByVal Srvr As String, _
                                                           ByVal Almacen As Long) As SqlDataReader

        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        ' As in the other methods, both variables are reset to Nothing, so the New objects are
        ' discarded before PrepararConexion and PrepararComandoPA receive the variables.
        oCons = Nothing
        oRs = Nothing

        ' BaseDeDatos and Server are not members of this class, so these assignments persist after
        ' the call; every method here sets them before PrepararConexion.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_CotizacionesPorAlmacenNormales")

        With oRs.Parameters

            ' Almacen is a Long bound to an Int parameter: a value above 2,147,483,647 cannot be
            ' converted, and the failure surfaces when the reader is executed, not when the
            ' parameter is added.
            .Add("@Almacen", SqlDbType.Int).Value = Almacen

        End With

        AbrirConexion(oCons)

        ' CloseConnection is passed, so closing this reader also closes the connection.
        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function ConsultaCotizacionesPorAlmacenCancelados(ByVal BdD As String, ByVal Srvr As String, _
                                                           ByVal Almacen As Long) As SqlDataReader

        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_CotizacionesPorAlmacenCancelados")

        With oRs.Parameters

            .Add("@Almacen", SqlDbType.Int).Value = Almacen

        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Adds a date range to the normal listing; both bounds are strings, so any parsing or
    ''' comparison of them is left to the procedure.
    ''' </summary>
    Public Function ConsultaCotizacionesPorAlmacenYFechaNormales(ByVal BdD As String, ByVal Srvr As String, _
                                                           ByVal Almacen As Long, ByVal FechaDesde As String, _
                                                           ByVal FechaHasta As String) As SqlDataReader

        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_CotizacionesPorAlmacenYFechaNormales")

        With oRs.Parameters

            .Add("@Almacen", SqlDbType.Int).Value = Almacen
            ' Char is fixed-length, so a bound shorter than 10 characters is padded with spaces
            ' and a longer one is cut to 10.
            .Add("@FechaDesde", SqlDbType.Char, 10).Value = FechaDesde
            .Add("@FechaHasta", SqlDbType.Char, 10).Value = FechaHasta

        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Cancelled counterpart of the date-range listing, with identical parameters.
    ''' </summary>
    Public Function ConsultaCotizacionesPorAlmacenYFechaCancelados(ByVal BdD As String, ByVal Srvr As String, _
                                                           ByVal Almacen As Long, ByVal FechaDesde As String, _
                                                           ByVal FechaHasta As String) As SqlDataReader

        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_CotizacionesPorAlmacenYFechaCancelados")

        With oRs.Parameters

            .Add("@Almacen", SqlDbType.Int).Value = Almacen
            .Add("@FechaDesde", SqlDbType.Char, 10).Value = FechaDesde
            .Add("@FechaHasta", SqlDbType.Char, 10).Value = FechaHasta

        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Returns the header of one quotation, identified by Almacen and Operacion, as an open reader.
    ''' </summary>
    Public Function DatosCotizacion(ByVal BdD As String, ByVal Srvr As String, _
                                    ByVal Almacen As Long, ByVal Operacion As Long) As SqlDataReader
        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_DatosCotizacion")

        With oRs.Parameters
            '@Almacen int, @Operacion bigint 
            .Add("@Almacen", SqlDbType.Int).Value = Almacen
            .Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Unlike the reader methods, returns a DataSet with two tables for the same key: Cotizacion
    ''' from sp_DatosCotizacion and Impuestos from sp_DatosCotizacionImpuestos; Almacen is Integer
    ''' here, so no Long-to-Int conversion can fail.
    ''' </summary>
    Public Function DSDatosCotizacion(ByVal BdD As String, ByVal Srvr As String, _
                                        ByVal Almacen As Integer, ByVal Operacion As Long) As DataSet
        Dim DS As New DataSet
        ' Con is not reset to Nothing, and after PrepararConexion it is only read for its
        ' ConnectionString.
        Dim Con As New SqlConnection

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Con)

        ' A separate connection built from that string belongs to this Using block and is disposed
        ' when the method leaves it, by return or by exception.
        Using oConexion As SqlConnection = New SqlConnection(Con.ConnectionString)

            Dim oAdaptador As New SqlDataAdapter
            Dim oComando As New SqlCommand

            oComando.Connection = oConexion
            oComando.CommandType = CommandType.StoredProcedure
            ' The 60-second timeout covers both Fill calls because the same command object is
            ' reused.
            oComando.CommandTimeout = 60
            oComando.CommandText = "sp_DatosCotizacion"

            With oComando.Parameters

                .Add("@Almacen", SqlDbType.Int).Value = Almacen

                .Add("@Operacion", SqlDbType.BigInt).Value = Operacion
            End With

            oAdaptador.SelectCommand = oComando

            ' Fill opens the closed connection itself and closes it again afterwards, so no
            ' explicit Open is needed.
            oAdaptador.Fill(DS, "Cotizacion")

            ' Only CommandText changes; both parameters stay in the collection, so the tax
            ' procedure receives the same @Almacen and @Operacion.
            oComando.CommandText = "sp_DatosCotizacionImpuestos"

            oAdaptador.SelectCommand = oComando

            oAdaptador.Fill(DS, "Impuestos")
            ' Returning inside Using still disposes the connection; the DataSet keeps its filled
            ' rows in memory and stays usable.
            Return DS

        End Using

    End Function
    ''' <summary>
    ''' Returns the detail lines of one quotation as an open reader, keyed the same way as
    ''' DatosCotizacion.
    ''' </summary>
    Public Function DatosCotizacionDetalle(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Long, ByVal Operacion As Long) As SqlDataReader
        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_DatosCotizacionDetalle")

        With oRs.Parameters
            '@Almacen int, @Operacion bigint 
            .Add("@Almacen", SqlDbType.Int).Value = Almacen
            .Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Creates a quotation header from a warehouse and user only; no Operacion is passed, and the
    ''' reader returns whatever sp_GrabarCotizacion selects.
    ''' </summary>
    Public Function GrabarCotizacion(ByVal BdD As String, ByVal Srvr As String, _
                                    ByVal Almacen As Integer, ByVal Usuario As String) As SqlDataReader
        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_GrabarCotizacion")

        With oRs.Parameters
            .Add("@Almacen", SqlDbType.Int).Value = Almacen
            ' Char 15 pads a shorter user name with spaces and truncates a longer one.
            .Add("@Usuario", SqlDbType.Char, 15).Value = Usuario
        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Saves one detail line, identified by Almacen, Operacion and Secuencia, with its product,
    ''' quantity, prices, taxes and discounts.
    ''' </summary>
    Public Function GrabarCotizacionDetalle(ByVal BdD As String, ByVal Srvr As String, _
                                    ByVal Almacen As Integer, ByVal Operacion As Long, _
                                    ByVal Secuencia As Integer, _
                                    ByVal Producto As String, ByVal ClaveProdServ As String, ByVal Descripcion As String, ByVal Cantidad As Decimal, _
                                    ByVal Unidad As Object, ByVal ClaveUnidad As String, ByVal TipoDeMoneda As String, ByVal PrecioUnitario As Decimal, _
                                        ByVal ImpRet As Decimal, _
                                        ByVal ImpTra As Decimal, _
                                    ByVal PrecioUnitarioMI As Decimal, ByVal ImpuestosRetenidos As Decimal, ByVal ImpuestosTrasladados As Decimal, _
                                    ByVal ImporteDeDescuento As Decimal, ByVal ImporteDeAportacionExcenta As Decimal, ByVal ImporteDeCotizacion As Decimal, _
                                    ByVal ImporteDeCotizacionConImpuestos As Decimal, _
                                    ByVal PorcentajeDeDescuento As Decimal, _
                                    ByVal ListaDePrecios As Integer, _
                                    ByVal ValorSignificativo As Boolean, ByVal NumeroDeSerie As Object, ByVal ValorEnPuntos As Decimal) As SqlDataReader
        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_GrabarCotizacionDetalle")

        With oRs.Parameters

            .Add("@Almacen", SqlDbType.Int).Value = Almacen

            .Add("@Operacion", SqlDbType.BigInt).Value = Operacion

            .Add("@Secuencia", SqlDbType.Int).Value = Secuencia

            ' NChar and NVarChar send Unicode text; NChar 50 pads a shorter product code to 50
            ' characters.
            .Add("@Producto", SqlDbType.NChar, 50).Value = Producto

            .Add("@ClaveProdServ ", SqlDbType.NChar, 8).Value = ClaveProdServ

            .Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = Descripcion

            ' Decimal amounts go to Float parameters, so each one is converted to a double: 0.1
            ' reaches the server as the nearest binary value, not exactly one tenth.
            .Add("@Cantidad", SqlDbType.Float).Value = Cantidad

            .Add("@Unidad", SqlDbType.NChar, 50).Value = Unidad

            .Add("@ClaveUnidad", SqlDbType.NVarChar, 5).Value = ClaveUnidad

            .Add("@TipoDeMoneda", SqlDbType.NChar, 3).Value = TipoDeMoneda

            ' @PrecioUnitario takes PrecioUnitarioMI and @PrecioUnitarioCImp takes PrecioUnitario;
            ' keep this pairing when editing either line.
            .Add("@PrecioUnitario", SqlDbType.Float).Value = PrecioUnitarioMI

            .Add("@PrecioUnitarioCImp", SqlDbType.Float).Value = PrecioUnitario

            .Add("@ImpuestosRetenidos", SqlDbType.Float).Value = ImpuestosRetenidos

            .Add("@ImpuestosTrasladados", SqlDbType.Float).Value = ImpuestosTrasladados

            .Add("@ImporteDeDescuento", SqlDbType.Float).Value = ImporteDeDescuento

            .Add("@ImporteDeAportacionExcenta", SqlDbType.Float).Value = ImporteDeAportacionExcenta

            .Add("@ImporteDeCotizacion", SqlDbType.Float).Value = ImporteDeCotizacion

            .Add("@ImporteDeCotizacionCImp", SqlDbType.Float).Value = ImporteDeCotizacionConImpuestos

            .Add("@PorcentajeDeDescuento", SqlDbType.Float).Value = PorcentajeDeDescuento

            .Add("@ListaDePrecios", SqlDbType.Int).Value = ListaDePrecios

            ' The Boolean maps directly to Bit, with True sent as 1 and False as 0.
            .Add("@ValorSignificativo", SqlDbType.Bit).Value = ValorSignificativo

            .Add("@NumeroDeSerie", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoA(NumeroDeSerie, True)

            .Add("@ValorEnPuntos", SqlDbType.Float).Value = ValorEnPuntos

        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Stores one tax row for a detail line and takes the same three key values, Almacen, Operacion
    ''' and Secuencia, as GrabarCotizacionDetalle.
    ''' </summary>
    Public Function GrabarDetalleDeImpuestosPorProducto(ByVal BdD As String, ByVal Srvr As String, _
                                ByVal Almacen As Integer, ByVal Operacion As Long, _
                                ByVal Secuencia As Integer, ByVal Base As Decimal, _
                                ByVal TipoDeImpuesto As String, ByVal Impuesto As String, _
                                ByVal Tasa As Decimal, ByVal Importe As Decimal, _
                                ByVal ClaveImpuesto As String, ByVal Porcentaje As Integer) As SqlDataReader

        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_GrabarCotizacionDetalleImpuestosPorProducto")

        With oRs.Parameters

            .Add("@Almacen", SqlDbType.Int).Value = Almacen

            .Add("@Operacion", SqlDbType.BigInt).Value = Operacion

            .Add("@Secuencia", SqlDbType.Int).Value = Secuencia

            .Add("@Base", SqlDbType.Float).Value = Base

            ' NChar 1 sends a single character, so for a longer string only the first character
            ' reaches the procedure.
            .Add("@TipoDeImpuesto", SqlDbType.NChar, 1).Value = TipoDeImpuesto

            .Add("@Impuesto", SqlDbType.NVarChar, 50).Value = Impuesto

            .Add("@Tasa", SqlDbType.Float).Value = Tasa

            .Add("@Importe", SqlDbType.Float).Value = Importe

            .Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto

            ' Porcentaje arrives as a whole number, while Tasa keeps fractional values and is sent
            ' as Float.
            .Add("@Porcentaje", SqlDbType.Int).Value = Porcentaje

        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Changes the client and sub-client of an existing quotation; both arrive as Object and go
    ''' through ValidaNulosCampoN before being bound as Int.
    ''' </summary>
    Public Function RegrabarClienteDeCotizacion(ByVal BdD As String, ByVal Srvr As String, _
                                            ByVal Almacen As Integer, _
                                            ByVal Operacion As Long, _
                                            ByVal Cliente As Object, _
                                            ByVal SubCliente As Object) As SqlDataReader

        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_RegrabarClienteDeCotizacion")

        With oRs.Parameters

            .Add("@Almacen", SqlDbType.Int).Value = Almacen

            .Add("@Operacion", SqlDbType.BigInt).Value = Operacion

            .Add("@Cliente", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Cliente, True)

            .Add("@SubCliente", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(SubCliente, True)

        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Sets the seller and the commission of a quotation; the Decimal commission is bound as Float.
    ''' </summary>
    Public Function RegrabarVendedorDeCotizacion(ByVal BdD As String, ByVal Srvr As String, _
                                            ByVal Almacen As Integer, ByVal Operacion As Long, _
                                            ByVal Vendedor As Integer, ByVal PorcentajeDeComision As Decimal) As SqlDataReader

        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_RegrabarVendedorDeCotizacion")

        With oRs.Parameters
            .Add("@Almacen", SqlDbType.Int).Value = Almacen

            .Add("@Operacion", SqlDbType.BigInt).Value = Operacion

            .Add("@Vendedor", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Vendedor, False)

            .Add("@PorcentajeDeComision", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PorcentajeDeComision, False)
        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Replaces the notes of a quotation; NVarChar 254 sends at most 254 characters, so longer
    ''' notes are truncated.
    ''' </summary>
    Public Function RegrabarObservacionesCotizacion(ByVal BdD As String, ByVal Srvr As String, _
                                           ByVal Almacen As Integer, ByVal Operacion As Long, _
                                           ByVal Observaciones As String) As SqlDataReader

        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_RegrabarObservacionesCotizacion")

        With oRs.Parameters
            .Add("@Almacen", SqlDbType.Int).Value = Almacen

            .Add("@Operacion", SqlDbType.BigInt).Value = Operacion

            .Add("@Observaciones", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Observaciones, False)
        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Deletes a quotation by its Almacen and Operacion key; anything else it removes depends on
    ''' sp_BorrarCotizacion.
    ''' </summary>
    Public Function BorrarCotizacion(ByVal BdD As String, ByVal Srvr As String, _
                                        ByVal Almacen As Integer, ByVal Operacion As Long) As SqlDataReader

        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_BorrarCotizacion")

        With oRs.Parameters
            .Add("@Almacen", SqlDbType.Int).Value = Almacen

            .Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Removes one detail line; Producto is bound here as non-Unicode Char 50, while
    ''' GrabarCotizacionDetalle binds it as NChar 50.
    ''' </summary>
    Public Function BorrarCotizacionDetalle(ByVal BdD As String, ByVal Srvr As String, _
                                        ByVal Almacen As Integer, ByVal Operacion As Long, _
                                        ByVal Producto As String, ByVal Secuencia As Integer) As SqlDataReader

        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_BorrarCotizacionDetalle")

        With oRs.Parameters
            .Add("@Almacen", SqlDbType.Int).Value = Almacen

            .Add("@Operacion", SqlDbType.BigInt).Value = Operacion

            .Add("@Producto", SqlDbType.Char, 50).Value = Producto

            .Add("@Secuencia", SqlDbType.Int).Value = Secuencia

        End With

        AbrirConexion(oCons)

        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Returns the sale data of a quotation from sp_ObtieneDatosDeVentaDeCotizacion, keyed by
    ''' Almacen and Operacion.
    ''' </summary>
    Public Function DatosDeVentaDeCotizacion(ByVal BdD As String, ByVal Srvr As String, _
                               ByVal Almacen As Integer, ByVal Operacion As Long) As SqlDataReader

        Dim oCons As New SqlConnection
        Dim oRs As New SqlCommand
        oCons = Nothing
        oRs = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCons)

        PrepararComandoPA(oCons, oRs, "sp_ObtieneDatosDeVentaDeCotizacion")

        With oRs.Parameters
            .Add("@Almacen", SqlDbType.Int).Value = Almacen

            .Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        End With

        AbrirConexion(oCons)

        ' The connection stays open until the caller closes this reader.
        Return oRs.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


End Class
