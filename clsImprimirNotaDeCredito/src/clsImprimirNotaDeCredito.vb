' Impresión de la nota de crédito, la que piden aviNotaDeCredito.ucNotaDeCredito.ImprimirNotaDeCredito y clsCapturarPago.ucCapturaDePago al
' crear una.
''' <summary>
''' Imprime una nota de crédito en hoja, en la impresora predeterminada: el membrete y la leyenda que el almacén tiene para
''' las notas de crédito (AVI002ALM, evdeRia.clsDatosTicket) y la nota con sus renglones
''' (evdeRia.clsMantNotasDeCredito.DatosNotaDeCredito).
''' </summary>
Public Class clsImprimirNotaDeCredito

    Private Const Columnas As Integer = 80

    ''' <summary>
    ''' Un ArchivoDeSalida no vacío manda la impresión a ese archivo en lugar de la impresora; Reimpresion distinto de 0 marca
    ''' la nota como reimpresión. Devuelve 0 cuando la nota se imprimió, 1 cuando la nota no existe y 2 cuando la impresión
    ''' falló.
    ''' </summary>
    Public Function ImprimirNotaDeCredito(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer,
                                          ByVal NotaDeCredito As Integer, ByVal ArchivoDeSalida As String, ByVal Reimpresion As Integer) As Integer
        Dim Renglones As New List(Of String)
        Dim Membrete As Integer = 0
        Dim Leyenda As Integer = 0
        Dim oDatosTicket As New evdeRia.clsDatosTicket

        Dim rsNota As SqlClient.SqlDataReader = New evdeRia.clsMantNotasDeCredito().DatosNotaDeCredito(BaseDeDatos, Servidor, NotaDeCredito)
        If Not rsNota.Read() Then
            rsNota.Close()
            Return 1
        End If

        Dim rsAlmacen As SqlClient.SqlDataReader = New evdeRia.clsMantAlmacenes().ConsultaDatosAlmacen(BaseDeDatos, Servidor, Almacen)
        If rsAlmacen.Read() Then
            If Not IsDBNull(rsAlmacen("Membrete de nota de credito")) Then Membrete = rsAlmacen("Membrete de nota de credito")
            If Not IsDBNull(rsAlmacen("Leyenda de nota de credito")) Then Leyenda = rsAlmacen("Leyenda de nota de credito")
        End If
        rsAlmacen.Close()

        If Membrete > 0 Then AgregarRenglones(Renglones, oDatosTicket.DatosTicketEncabezado(BaseDeDatos, Servidor, 0, Membrete), Columnas)
        Renglones.Add("")
        Renglones.Add(Centrado("NOTA DE CREDITO No. " & Format(NotaDeCredito, "0000000"), Columnas))
        If Reimpresion <> 0 Then Renglones.Add(Centrado("*** REIMPRESION ***", Columnas))
        If rsNota("Nota cancelada") Then Renglones.Add(Centrado("*** CANCELADA ***", Columnas))
        Renglones.Add("")
        Renglones.Add("Fecha: " & rsNota("Fecha").ToString & "   Hora: " & rsNota("Hora").ToString)
        Renglones.Add(Cortado("Cliente: " & rsNota("Cliente").ToString & " " & rsNota("Nombre").ToString.Trim, Columnas))
        Renglones.Add(Cortado("Concepto: " & rsNota("Descripcion").ToString.Trim, Columnas))
        Dim Valor As Decimal = rsNota("Valor")

        ' Cantidad, unidad, descripción (en tantos renglones como pida) e importe de cada renglón de la nota.
        Const AnchoDescripcion As Integer = Columnas - 29
        Renglones.Add(New String("-"c, Columnas))
        Renglones.Add("Cantidad Unidad " & "Descripcion".PadRight(AnchoDescripcion) & "Importe".PadLeft(13))
        Renglones.Add(New String("-"c, Columnas))
        If Not IsDBNull(rsNota("Consecutivo")) Then
            Do
                Dim Descripcion As String = rsNota("Descripcion del producto").ToString.Trim
                Renglones.Add(Format(rsNota("Cantidad"), "#,##0.###").PadLeft(8) & " " & Ajustado(rsNota("Unidad").ToString.Trim, 6) & " " &
                              Ajustado(Descripcion, AnchoDescripcion) & Format(rsNota("Importe"), "#,##0.00").PadLeft(13))
                For i As Integer = AnchoDescripcion To Descripcion.Length - 1 Step AnchoDescripcion
                    Renglones.Add(Space(16) & Ajustado(Descripcion.Substring(i), AnchoDescripcion).TrimEnd())
                Next
            Loop While rsNota.Read()
        End If
        rsNota.Close()
        Renglones.Add(New String("-"c, Columnas))
        Renglones.Add(("TOTAL:" & Format(Valor, "#,##0.00").PadLeft(15)).PadLeft(Columnas))

        If Leyenda > 0 Then
            Renglones.Add("")
            AgregarRenglones(Renglones, oDatosTicket.DatosTicketLeyenda(BaseDeDatos, Servidor, 0, Leyenda), Columnas)
        End If

        Try
            MandarAImprimir("Nota de credito " & NotaDeCredito, Renglones, Columnas, 0, ArchivoDeSalida)
        Catch ex As Exception
            Return 2
        End Try
        Return 0
    End Function
End Class
