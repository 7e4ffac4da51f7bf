' Impresión del ticket de una venta, la que pide clsVentas.ucCaja.GenerarTicket.
''' <summary>
''' Imprime el ticket de una venta en la impresora predeterminada, en papel de 58 u 80 mm: el membrete y la leyenda de la
''' caja (AVI003CAJ, evdeRia.clsDatosTicket), la venta con sus renglones (evdeRia.clsMantOpCaja.DatosVenta), sus totales
''' (clsDatosTicket.DatosTicketTotales) y el pago hecho en la caja (evdeRia.clsMantPagos.DatosPagos).
''' </summary>
Public Class clsImprimirTicket

    ''' <summary>
    ''' Reimpresion distinto de 0 marca el ticket como reimpresión. Ticket58 lo imprime en papel de 58 mm; si no, en el de
    ''' 80 mm de las impresoras de punto de venta (TicketPOS, que el llamador pasa como lo contrario de Ticket58). Imprimir: el
    ''' llamador pasa siempre True. CodigoDeError queda vacío cuando el ticket se imprimió, "1" cuando la venta no existe y
    ''' "2" cuando la impresión falló, con el motivo en MensajeDeError.
    ''' </summary>
    Public Sub ImprimirTicket(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer,
                              ByVal Operacion As Long, ByVal Reimpresion As Integer, ByVal Ticket58 As Boolean, ByVal TicketPOS As Boolean,
                              ByVal Imprimir As Boolean, ByRef CodigoDeError As String, ByRef MensajeDeError As String)
        Dim Columnas As Integer = If(Ticket58, 32, 42)
        Dim Renglones As New List(Of String)
        Dim Membrete As Integer = 0
        Dim Leyenda As Integer = 0
        Dim MostrarCodigo As Boolean = False
        Dim Articulos As Decimal = 0
        Dim oDatosTicket As New evdeRia.clsDatosTicket
        CodigoDeError = ""
        MensajeDeError = ""

        Dim rsCaja As SqlClient.SqlDataReader = New evdeRia.clsMantCajas().ConsultaDatosCaja(BaseDeDatos, Servidor, Almacen, Caja)
        If rsCaja.Read() Then
            If Not IsDBNull(rsCaja("Membrete")) Then Membrete = rsCaja("Membrete")
            If Not IsDBNull(rsCaja("Leyenda")) Then Leyenda = rsCaja("Leyenda")
            MostrarCodigo = rsCaja("Mostrar codigo de producto")
        End If
        rsCaja.Close()

        Dim rsVenta As SqlClient.SqlDataReader = New evdeRia.clsMantOpCaja().DatosVenta(BaseDeDatos, Servidor, Almacen, Caja, Operacion)
        If Not rsVenta.Read() Then
            rsVenta.Close()
            CodigoDeError = "1"
            MensajeDeError = "La venta " & Almacen & "-" & Caja & "-" & Operacion & " no existe"
            Return
        End If
        If Membrete > 0 Then AgregarRenglones(Renglones, oDatosTicket.DatosTicketEncabezado(BaseDeDatos, Servidor, Caja, Membrete), Columnas)
        Renglones.Add("")
        If Reimpresion <> 0 Then Renglones.Add(Centrado("*** REIMPRESION ***", Columnas))
        Dim rsTotales As SqlClient.SqlDataReader = oDatosTicket.DatosTicketTotales(BaseDeDatos, Servidor, Almacen, Caja, Operacion)
        rsTotales.Read()
        If rsTotales("Venta cancelada") Then Renglones.Add(Centrado("*** VENTA CANCELADA ***", Columnas))
        Renglones.Add("Almacen: " & Almacen & "  Caja: " & Caja)
        Renglones.Add("Operacion: " & Operacion)
        Renglones.Add(Cortado("Fecha: " & rsVenta("Fecha de venta").ToString & " Hora: " & rsVenta("Hora de venta").ToString, Columnas))
        Renglones.Add(Cortado("Cliente: " & rsVenta("Cliente").ToString & " " & rsVenta("Nombre").ToString.Trim, Columnas))
        If Not IsDBNull(rsVenta("NombreDelVendedor")) Then Renglones.Add(Cortado("Vendedor: " & rsVenta("NombreDelVendedor").ToString.Trim, Columnas))
        Renglones.Add(New String("-"c, Columnas))
        Do
            Renglones.Add(Cortado(If(MostrarCodigo, rsVenta("Producto").ToString.Trim & " ", "") & rsVenta("Descripcion").ToString.Trim, Columnas))
            Renglones.Add(DosColumnas("  " & Format(rsVenta("Cantidad"), "#,##0.###") & " x " & Format(rsVenta("Precio unitario con impuestos"), "#,##0.00"),
                                      Format(rsVenta("Importe de venta con impuestos"), "#,##0.00"), Columnas))
            If rsVenta("Numero de serie").ToString.Trim > "" Then Renglones.Add(Cortado("  Serie: " & rsVenta("Numero de serie").ToString.Trim, Columnas))
            Articulos += rsVenta("Cantidad")
        Loop While rsVenta.Read()
        rsVenta.Close()
        Renglones.Add(New String("-"c, Columnas))

        Renglones.Add(DosColumnas("Subtotal:", Format(rsTotales("Subtotal"), "#,##0.00"), Columnas))
        For Each Total In {("Descuento:", "Descuento"), ("Impuestos trasladados:", "Impuestos trasladados"),
                           ("Impuestos retenidos:", "Impuestos retenidos"), ("Aportacion excenta:", "Aportacion excenta")}
            If rsTotales(Total.Item2) <> 0 Then Renglones.Add(DosColumnas(Total.Item1, Format(rsTotales(Total.Item2), "#,##0.00"), Columnas))
        Next
        Renglones.Add(DosColumnas("TOTAL:", Format(rsTotales("Total"), "#,##0.00"), Columnas))
        Dim TotalPagado As Decimal = rsTotales("Total pagado")
        Dim Cambio As Decimal = rsTotales("Cambio entregado")
        rsTotales.Close()

        ' El pago hecho en la caja es el de Consecutivo 0; los demás son los abonos de una venta a crédito.
        Dim rsPagos As SqlClient.SqlDataReader = New evdeRia.clsMantPagos().DatosPagos(BaseDeDatos, Servidor, Almacen, Caja, Operacion)
        If rsPagos.Read() AndAlso rsPagos("Consecutivo") = 0 Then
            For Each Forma In {("Efectivo:", "Importe"), ("Vales:", "Importe en vales"), ("Moneda extranjera:", "Importe en moneda extranjera"),
                               ("Documentos:", "Importe en documentos"), ("Notas de credito:", "Importe en documentos internos")}
                If rsPagos(Forma.Item2) <> 0 Then Renglones.Add(DosColumnas(Forma.Item1, Format(rsPagos(Forma.Item2), "#,##0.00"), Columnas))
            Next
            Renglones.Add(DosColumnas("Total pagado:", Format(TotalPagado, "#,##0.00"), Columnas))
            Renglones.Add(DosColumnas("Cambio:", Format(Cambio, "#,##0.00"), Columnas))
        End If
        rsPagos.Close()
        Renglones.Add("")
        Renglones.Add("Articulos: " & Format(Articulos, "#,##0.###"))

        If Leyenda > 0 Then
            Renglones.Add("")
            AgregarRenglones(Renglones, oDatosTicket.DatosTicketLeyenda(BaseDeDatos, Servidor, Caja, Leyenda), Columnas)
        End If

        Try
            MandarAImprimir("Ticket " & Almacen & "-" & Caja & "-" & Operacion, Renglones, Columnas, If(Ticket58, 58, 80), "")
        Catch ex As Exception
            CodigoDeError = "2"
            MensajeDeError = ex.Message
        End Try
    End Sub
End Class
