' Impresión del comprobante de pago de un crédito, la que piden clsVentas.ucCaja.GenerarComprobanteDePago y
' syroLia.ucCXCDiaria.GenerarComprobanteDePago.
''' <summary>
''' Imprime en la impresora predeterminada, en papel de ticket, el comprobante de los pagos de un crédito: el membrete y la
''' leyenda de la caja de la venta (AVI003CAJ, evdeRia.clsDatosTicket), el cliente (evdeRia.clsMantOpCaja.DatosVenta), el último
''' pago, cada abono con lo pagado (evdeRia.clsMantCXC.ConsultaAbonosXCredito) y el saldo.
''' </summary>
Public Class clsImprimirComprobanteP

    ''' <summary>
    ''' Ticket58 lo imprime en papel de 58 mm; si no, en el de 80 mm de las impresoras de punto de venta (TicketPOS; los
    ''' llamadores pasan False y True). Un ArchivoDeSalida no vacío manda la impresión a ese archivo en lugar de la impresora.
    ''' CodigoDeError queda vacío cuando el comprobante se imprimió, "1" cuando el crédito no existe y "2" cuando la impresión
    ''' falló, con el motivo en MensajeDeError.
    ''' </summary>
    Public Sub ImprimirComprobanteP(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Credito As Integer,
                                    ByVal Ticket58 As Boolean, ByVal TicketPOS As Boolean, ByVal ArchivoDeSalida As String,
                                    ByRef CodigoDeError As String, ByRef MensajeDeError As String)
        Dim Columnas As Integer = If(Ticket58, 32, 42)
        Dim AnchoImporte As Integer = (Columnas - 14) \ 2
        Dim Abonos As New List(Of String)
        Dim Almacen As Integer = 0, Caja As Integer = 0, Operacion As Long = 0
        Dim TotalDelCredito As Decimal = 0, TotalPagado As Decimal = 0
        Dim UltimoPago As String = "", ImporteDelUltimoPago As Decimal = 0
        CodigoDeError = ""
        MensajeDeError = ""

        Dim rsAbonos As SqlClient.SqlDataReader = New evdeRia.clsMantCXC().ConsultaAbonosXCredito(BaseDeDatos, Servidor, Credito)
        While rsAbonos.Read()
            Almacen = rsAbonos("Almacen") : Caja = rsAbonos("Caja") : Operacion = rsAbonos("Operacion")
            TotalDelCredito += rsAbonos("Importe del cobro")
            TotalPagado += rsAbonos("Importe de abono")
            If Not IsDBNull(rsAbonos("Fecha de abono")) AndAlso rsAbonos("Importe de abono") > 0 Then
                UltimoPago = rsAbonos("Fecha de abono").ToString & " " & rsAbonos("Hora de abono").ToString
                ImporteDelUltimoPago = rsAbonos("Importe de abono")
            End If
            Abonos.Add(CStr(rsAbonos("NumeroDeAbono")).PadLeft(3) & " " & rsAbonos("Fecha de cobro").ToString.PadRight(10) &
                       Format(rsAbonos("Importe del cobro"), "#,##0.00").PadLeft(AnchoImporte) &
                       Format(rsAbonos("Importe de abono"), "#,##0.00").PadLeft(AnchoImporte))
        End While
        rsAbonos.Close()
        If Abonos.Count = 0 Then
            CodigoDeError = "1"
            MensajeDeError = "El credito " & Credito & " no existe"
            Return
        End If

        Dim Renglones As New List(Of String)
        Dim Membrete As Integer = 0, Leyenda As Integer = 0
        Dim oDatosTicket As New evdeRia.clsDatosTicket
        Dim rsCaja As SqlClient.SqlDataReader = New evdeRia.clsMantCajas().ConsultaDatosCaja(BaseDeDatos, Servidor, Almacen, Caja)
        If rsCaja.Read() Then
            If Not IsDBNull(rsCaja("Membrete")) Then Membrete = rsCaja("Membrete")
            If Not IsDBNull(rsCaja("Leyenda")) Then Leyenda = rsCaja("Leyenda")
        End If
        rsCaja.Close()
        If Membrete > 0 Then AgregarRenglones(Renglones, oDatosTicket.DatosTicketEncabezado(BaseDeDatos, Servidor, Caja, Membrete), Columnas)
        Renglones.Add("")
        Renglones.Add(Centrado("COMPROBANTE DE PAGO", Columnas))
        Renglones.Add("")
        Renglones.Add("Credito: " & Credito)
        Renglones.Add("Venta: " & Almacen & "-" & Caja & "-" & Operacion)
        Dim rsVenta As SqlClient.SqlDataReader = New evdeRia.clsMantOpCaja().DatosVenta(BaseDeDatos, Servidor, Almacen, Caja, Operacion)
        If rsVenta.Read() Then Renglones.Add(Cortado("Cliente: " & rsVenta("Cliente").ToString & " " & rsVenta("Nombre").ToString.Trim, Columnas))
        rsVenta.Close()
        If UltimoPago <> "" Then
            Renglones.Add("Ultimo pago: " & UltimoPago)
            Renglones.Add(DosColumnas("Importe pagado:", Format(ImporteDelUltimoPago, "#,##0.00"), Columnas))
        End If
        Renglones.Add(New String("-"c, Columnas))
        Renglones.Add("Abo Vence     " & "Importe".PadLeft(AnchoImporte) & "Pagado".PadLeft(AnchoImporte))
        Renglones.AddRange(Abonos)
        Renglones.Add(New String("-"c, Columnas))
        Renglones.Add(DosColumnas("Total del credito:", Format(TotalDelCredito, "#,##0.00"), Columnas))
        Renglones.Add(DosColumnas("Total pagado:", Format(TotalPagado, "#,##0.00"), Columnas))
        Renglones.Add(DosColumnas("Saldo:", Format(TotalDelCredito - TotalPagado, "#,##0.00"), Columnas))
        If Leyenda > 0 Then
            Renglones.Add("")
            AgregarRenglones(Renglones, oDatosTicket.DatosTicketLeyenda(BaseDeDatos, Servidor, Caja, Leyenda), Columnas)
        End If

        Try
            MandarAImprimir("Comprobante de pago del credito " & Credito, Renglones, Columnas, If(Ticket58, 58, 80), ArchivoDeSalida)
        Catch ex As Exception
            CodigoDeError = "2"
            MensajeDeError = ex.Message
        End Try
    End Sub
End Class
