''' <summary>
''' Registra un renglón capturado en la caja o en el cotizador (mdlProcesosGenerales.RegistrarProducto): se le dan los
''' datos del renglón, de su venta o cotización y de sus impuestos, y ProcesarVenta o ProcesarCotizacion lo graban: el
''' renglón, el detalle de sus impuestos (ImpRet, retenidos; ImpTra, trasladados; una columna por impuesto: nombre, tasa,
''' importe, clave del SAT y clave de su tasa) y el cliente y vendedor de la operación.
''' </summary>
Public Class clsRegistrarProductoSP

    ''' <summary>
    ''' BaseDeDatos and Servidor go to every call in Registrar, so they and the rest of the
    ''' properties must be set before ProcesarVenta or ProcesarCotizacion is assigned, because the
    ''' setter writes at once.
    ''' </summary>
    Public Property BaseDeDatos As String
    Public Property Servidor As String
    Public Property Almacen As Integer
    Public Property Caja As Integer
    ''' <summary>
    ''' Operacion identifies the operation together with Almacen; a sale also uses Caja, which the
    ''' quote path never sends.
    ''' </summary>
    Public Property Operacion As Long
    Public Property Cliente As Integer
    Public Property SubCliente As Integer
    ''' <summary>
    ''' VentaACredito, ImporteDeAnticipo and NumeroDePagos reach the database only on the sale path,
    ''' through RegrabarClienteDeVenta.
    ''' </summary>
    Public Property VentaACredito As Boolean
    Public Property ImporteDeAnticipo As Decimal
    Public Property NumeroDePagos As Integer
    Public Property Vendedor As Integer
    Public Property PorcentajeDeComision As Decimal
    ''' <summary>
    ''' Secuencia is sent with the line and again with each of its tax rows, which ties the tax
    ''' detail to the line.
    ''' </summary>
    Public Property Secuencia As Integer
    Public Property Producto As String
    Public Property ClaveProdServ As String
    Public Property Descripcion As String
    Public Property Cantidad As Decimal
    Public Property Unidad As String
    Public Property ClaveUnidad As String
    Public Property TipoDeMoneda As String
    ''' <summary>Precio por unidad con impuestos.</summary>
    Public Property PrecioPorUnidad As Decimal
    Public Property ImpRetenidos As Decimal
    Public Property ImpTrasladados As Decimal
    ''' <summary>Precio por unidad sin impuestos.</summary>
    Public Property PrecioPorUnidadMI As Decimal
    Public Property ImpuestosRetenidos As Decimal
    Public Property ImpuestosTrasladados As Decimal
    ''' <summary>Importe descontado del renglón.</summary>
    Public Property Descuento As Decimal
    Public Property AportacionExcenta As Decimal
    ''' <summary>Importe del renglón sin impuestos; TotalAPagarCImp, con ellos.</summary>
    Public Property TotalAPagar As Decimal
    Public Property TotalAPagarCImp As Decimal
    Public Property PorcentajeDeDescuento As Decimal
    Public Property ListaDePrecios As Integer
    ''' <summary>
    ''' The grabar calls receive the result of ValorSignificativo = 1, so 1 is sent as True and any
    ''' other value, such as 0 or 2, as False.
    ''' </summary>
    Public Property ValorSignificativo As Integer
    Public Property NumeroDeSerie As String
    Public Property ValorEnPuntos As Decimal
    ''' <summary>
    ''' ImpRet and ImpTra have five rows and one column per tax. A Nothing array writes no taxes of
    ''' that kind.
    ''' </summary>
    Public Property ImpRet As Object(,)
    Public Property ImpTra As Object(,)

    ''' <summary>True graba el renglón en la venta Almacen-Caja-Operacion.</summary>
    Public WriteOnly Property ProcesarVenta As Boolean
        Set(ByVal value As Boolean)
            ' Assigning False does nothing. Each assignment of True runs the whole registration
            ' again.
            If value Then Registrar(True)
        End Set
    End Property

    ''' <summary>True graba el renglón en la cotización Almacen-Operacion.</summary>
    Public WriteOnly Property ProcesarCotizacion As Boolean
        Set(ByVal value As Boolean)
            If value Then Registrar(False)
        End Set
    End Property

    ''' <summary>
    ''' The steps run in a fixed order: the line first, then its taxes, then the operation's
    ''' customer and seller. A failed step only shows Revisar's message, and the steps after it
    ''' still run.
    ''' </summary>
    Private Sub Registrar(ByVal EsVenta As Boolean)
        If EsVenta Then
            ' The sale path passes Caja, while the quote call below has the same argument list
            ' without it.
            Revisar(oMantOpCaja.GrabarVentaDetalle(BaseDeDatos, Servidor, Almacen, Caja, Operacion, Secuencia, Producto, ClaveProdServ, Descripcion,
                                                   Cantidad, Unidad, ClaveUnidad, TipoDeMoneda, PrecioPorUnidad, ImpRetenidos, ImpTrasladados,
                                                   PrecioPorUnidadMI, ImpuestosRetenidos, ImpuestosTrasladados, Descuento, AportacionExcenta,
                                                   TotalAPagar, TotalAPagarCImp, PorcentajeDeDescuento, ListaDePrecios, ValorSignificativo = 1,
                                                   NumeroDeSerie, ValorEnPuntos), "EL PRODUCTO")
        Else
            Revisar(oMantCotizaciones.GrabarCotizacionDetalle(BaseDeDatos, Servidor, Almacen, Operacion, Secuencia, Producto, ClaveProdServ,
                                                              Descripcion, Cantidad, Unidad, ClaveUnidad, TipoDeMoneda, PrecioPorUnidad,
                                                              ImpRetenidos, ImpTrasladados, PrecioPorUnidadMI, ImpuestosRetenidos,
                                                              ImpuestosTrasladados, Descuento, AportacionExcenta, TotalAPagar, TotalAPagarCImp,
                                                              PorcentajeDeDescuento, ListaDePrecios, ValorSignificativo = 1, NumeroDeSerie,
                                                              ValorEnPuntos), "EL PRODUCTO")
        End If

        ' Two anonymous pairs, "R" with ImpRet and "T" with ImpTra, let one loop write both kinds,
        ' with the retained taxes first.
        For Each Detalle In {New With {.Tipo = "R", .Impuestos = ImpRet}, New With {.Tipo = "T", .Impuestos = ImpTra}}
            If IsNothing(Detalle.Impuestos) Then Continue For
            ' UBound of dimension 2 is the last tax column. With two taxes the loop covers columns
            ' 0 and 1. An array shaped (4, -1) gives -1, so the loop does not run.
            For i As Integer = 0 To UBound(Detalle.Impuestos, 2)
                ' Appending "" turns a Nothing cell into text before Trim. A column whose row 3 is
                ' blank or missing is skipped, and the loop goes on to the next column.
                If Len(Trim(Detalle.Impuestos(3, i) & "")) = 0 Then Continue For
                If EsVenta Then
                    ' TotalAPagar, the line amount without tax, is sent with every tax row.
                    Revisar(oMantOpCaja.GrabarDetalleDeImpuestosPorProducto(BaseDeDatos, Servidor, Almacen, Caja, Operacion, Secuencia, TotalAPagar,
                                                                            Detalle.Tipo, Detalle.Impuestos(0, i), Detalle.Impuestos(1, i),
                                                                            Detalle.Impuestos(2, i), Detalle.Impuestos(3, i), Detalle.Impuestos(4, i)), "LOS IMPUESTOS")
                Else
                    Revisar(oMantCotizaciones.GrabarDetalleDeImpuestosPorProducto(BaseDeDatos, Servidor, Almacen, Operacion, Secuencia, TotalAPagar,
                                                                                  Detalle.Tipo, Detalle.Impuestos(0, i), Detalle.Impuestos(1, i),
                                                                                  Detalle.Impuestos(2, i), Detalle.Impuestos(3, i), Detalle.Impuestos(4, i)), "LOS IMPUESTOS")
                End If
            Next
        Next

        If EsVenta Then
            ' The customer and seller are written again for every registered line, so the
            ' operation keeps the values from its latest line.
            Revisar(oMantOpCaja.RegrabarClienteDeVenta(BaseDeDatos, Servidor, Almacen, Caja, Operacion, Cliente, SubCliente, VentaACredito,
                                                       ImporteDeAnticipo, NumeroDePagos), "EL CLIENTE")
            Revisar(oMantOpCaja.RegrabarVendedorDeVenta(BaseDeDatos, Servidor, Almacen, Caja, Operacion, Vendedor, PorcentajeDeComision), "EL VENDEDOR")
        Else
            ' A quote sends only the customer and subcustomer, with no credit, advance or
            ' installment fields.
            Revisar(oMantCotizaciones.RegrabarClienteDeCotizacion(BaseDeDatos, Servidor, Almacen, Operacion, Cliente, SubCliente), "EL CLIENTE")
            Revisar(oMantCotizaciones.RegrabarVendedorDeCotizacion(BaseDeDatos, Servidor, Almacen, Operacion, Vendedor, PorcentajeDeComision), "EL VENDEDOR")
        End If
    End Sub

    ' Avisa cuando la base de datos no registró lo que se le mandó, y cierra el resultado (también para la caja).
    Friend Shared Sub Revisar(ByVal Resultado As SqlClient.SqlDataReader, ByVal Que As String)
        ' Read returns False when the reply has no rows, so an empty reply shows no message. Only
        ' a row whose Resultado is not "OK" shows the message with its error code.
        If Resultado.Read() AndAlso Resultado("Resultado") <> "OK" Then
            MsgBox("Ocurrio un error al registrar " & Que.ToLower & " en la base de datos: [" & Resultado("Codigo de error") & "]. Notifique al encargado del sistema.",
                   MsgBoxStyle.Critical, "ERROR AL REGISTRAR " & Que)
        End If
        ' The reader is closed whether or not the message was shown.
        Resultado.Close()
    End Sub
End Class
