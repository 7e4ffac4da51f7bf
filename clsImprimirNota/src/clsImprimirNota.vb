' Impresión de la nota de venta (ucCaja.GenerarNota, ucCXCDiaria.GenerarNota).
''' <summary>
''' Imprime la nota de una venta en hoja, en la impresora predeterminada: pide antes el domicilio de entrega
''' (frmDomicilioDeEntrega) y pone el membrete y la leyenda de la caja (AVI003CAJ, evdeRia.clsDatosTicket), la venta con sus
''' renglones (evdeRia.clsMantOpCaja.DatosVenta), su domicilio de entrega (ObtenerDomicilioDeEntrega) y sus totales
''' (clsDatosTicket.DatosTicketTotales).
''' </summary>
Public Class clsImprimirNota

    Private Const Columnas As Integer = 80

    ''' <summary>
    ''' Reimpresion distinto de 0 marca la nota como reimpresión; el Prefijo del almacén va delante del número de la nota. Un
    ''' ArchivoDeSalida no vacío manda la impresión a ese archivo en lugar de la impresora. Devuelve 0 cuando la nota se
    ''' imprimió, 1 cuando la venta no existe y 2 cuando la impresión falló.
    ''' </summary>
    Public Function ImprimirNota(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer, ByVal Caja As Integer,
                                 ByVal Operacion As Long, ByVal Reimpresion As Integer, ByVal Prefijo As String, ByVal ArchivoDeSalida As String) As Integer
        Dim Renglones As New List(Of String)
        Dim Membrete As Integer = 0
        Dim Leyenda As Integer = 0
        Dim MostrarCodigo As Boolean = False
        Dim oDatosTicket As New evdeRia.clsDatosTicket
        Dim oMantOpCaja As New evdeRia.clsMantOpCaja

        Dim rsVenta As SqlClient.SqlDataReader = oMantOpCaja.DatosVenta(BaseDeDatos, Servidor, Almacen, Caja, Operacion)
        If Not rsVenta.Read() Then
            rsVenta.Close()
            Return 1
        End If

        Using fDomicilio As New frmDomicilioDeEntrega
            fDomicilio.Servidor = Servidor
            fDomicilio.BaseDeDatos = BaseDeDatos
            fDomicilio.Almacen = Almacen
            fDomicilio.Caja = Caja
            fDomicilio.Operacion = Operacion
            fDomicilio.StartPosition = FormStartPosition.CenterScreen
            fDomicilio.ShowDialog()
        End Using

        Dim rsCaja As SqlClient.SqlDataReader = New evdeRia.clsMantCajas().ConsultaDatosCaja(BaseDeDatos, Servidor, Almacen, Caja)
        If rsCaja.Read() Then
            If Not IsDBNull(rsCaja("Membrete")) Then Membrete = rsCaja("Membrete")
            If Not IsDBNull(rsCaja("Leyenda")) Then Leyenda = rsCaja("Leyenda")
            MostrarCodigo = rsCaja("Mostrar codigo de producto")
        End If
        rsCaja.Close()

        If Membrete > 0 Then AgregarRenglones(Renglones, oDatosTicket.DatosTicketEncabezado(BaseDeDatos, Servidor, Caja, Membrete), Columnas)
        Renglones.Add("")
        Renglones.Add(Centrado("NOTA DE VENTA No. " & If(Prefijo, "").Trim & Operacion, Columnas))
        If Reimpresion <> 0 Then Renglones.Add(Centrado("*** REIMPRESION ***", Columnas))
        Dim rsTotales As SqlClient.SqlDataReader = oDatosTicket.DatosTicketTotales(BaseDeDatos, Servidor, Almacen, Caja, Operacion)
        rsTotales.Read()
        If rsTotales("Venta cancelada") Then Renglones.Add(Centrado("*** VENTA CANCELADA ***", Columnas))
        Renglones.Add("")
        Renglones.Add(DosColumnas("Almacen: " & Almacen & "   Caja: " & Caja & "   Operacion: " & Operacion,
                                  "Fecha: " & rsVenta("Fecha de venta").ToString & "   Hora: " & rsVenta("Hora de venta").ToString, Columnas))
        Renglones.Add(Cortado("Cliente: " & rsVenta("Cliente").ToString & " " & rsVenta("Nombre").ToString.Trim, Columnas))
        If Not IsDBNull(rsVenta("NombreDelVendedor")) Then Renglones.Add(Cortado("Vendedor: " & rsVenta("NombreDelVendedor").ToString.Trim, Columnas))

        Dim rsDomicilio As SqlClient.SqlDataReader = oMantOpCaja.ObtenerDomicilioDeEntrega(BaseDeDatos, Servidor, Almacen, Caja, Operacion)
        If rsDomicilio.Read() Then
            Renglones.Add("Domicilio de entrega: " & Cortado(rsDomicilio("Domicilio").ToString.Trim, Columnas))
            For Each Campo In {"Entre calles", "Colonia", "Municipio", "Estado", "Referencia", "Recibe", "Observaciones"}
                If rsDomicilio(Campo).ToString.Trim > "" Then Renglones.Add(Cortado("  " & Campo & ": " & rsDomicilio(Campo).ToString.Trim, Columnas))
            Next
        End If
        rsDomicilio.Close()

        ' Cantidad, unidad, código (si la caja lo muestra), descripción, precio e importe con impuestos.
        Dim AnchoDescripcion As Integer = Columnas - 39 - If(MostrarCodigo, 11, 0)
        Renglones.Add(New String("-"c, Columnas))
        Renglones.Add("Cantidad Unidad " & If(MostrarCodigo, "Codigo     ", "") & "Descripcion".PadRight(AnchoDescripcion) &
                      "Precio".PadLeft(11) & "Importe".PadLeft(12))
        Renglones.Add(New String("-"c, Columnas))
        Do
            Renglones.Add(Format(rsVenta("Cantidad"), "#,##0.###").PadLeft(8) & " " & Ajustado(rsVenta("Unidad").ToString.Trim, 6) & " " &
                          If(MostrarCodigo, Ajustado(rsVenta("Producto").ToString.Trim, 10) & " ", "") &
                          Ajustado(rsVenta("Descripcion").ToString.Trim, AnchoDescripcion) &
                          Format(rsVenta("Precio unitario con impuestos"), "#,##0.00").PadLeft(11) &
                          Format(rsVenta("Importe de venta con impuestos"), "#,##0.00").PadLeft(12))
            If rsVenta("Numero de serie").ToString.Trim > "" Then Renglones.Add(Cortado(Space(16) & "Serie: " & rsVenta("Numero de serie").ToString.Trim, Columnas))
        Loop While rsVenta.Read()
        rsVenta.Close()
        Renglones.Add(New String("-"c, Columnas))

        For Each Total In {("Subtotal:", "Subtotal"), ("Descuento:", "Descuento"), ("Impuestos trasladados:", "Impuestos trasladados"),
                           ("Impuestos retenidos:", "Impuestos retenidos"), ("Aportacion excenta:", "Aportacion excenta"), ("TOTAL:", "Total")}
            If rsTotales(Total.Item2) <> 0 OrElse Total.Item2 = "Subtotal" OrElse Total.Item2 = "Total" Then
                Renglones.Add((Total.Item1 & Format(rsTotales(Total.Item2), "#,##0.00").PadLeft(15)).PadLeft(Columnas))
            End If
        Next
        rsTotales.Close()

        If Leyenda > 0 Then
            Renglones.Add("")
            AgregarRenglones(Renglones, oDatosTicket.DatosTicketLeyenda(BaseDeDatos, Servidor, Caja, Leyenda), Columnas)
        End If

        Try
            MandarAImprimir("Nota de venta " & Almacen & "-" & Caja & "-" & Operacion, Renglones, Columnas, 0, ArchivoDeSalida)
        Catch ex As Exception
            Return 2
        End Try
        Return 0
    End Function
End Class
