' Impresión del vale de caja (ucValeDeCaja.ReimprimirValeDeCaja).
''' <summary>
''' Imprime un vale de caja en la impresora predeterminada: el membrete y la leyenda que la caja tiene para los vales
''' de caja (AVI003CAJ, evdeRia.clsDatosTicket) y los datos del vale (evdeRia.clsMantValesDeCaja).
''' </summary>
Public Class clsImprimirVDC

    ''' <summary>
    ''' Devuelve 0 cuando el vale se imprimió, 1 cuando el vale no existe y 2 cuando la impresión falló.
    ''' Un ArchivoDeSalida no vacío manda la impresión a ese archivo en lugar de la impresora.
    ''' </summary>
    Public Function ImprimirVDC(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Almacen As Integer,
                                ByVal Caja As Integer, ByVal ValeDeCaja As String, ByVal ArchivoDeSalida As String) As Integer
        Dim Renglones As New List(Of (Texto As String, Centrado As Boolean))
        Dim Membrete As Integer = 0
        Dim Leyenda As Integer = 0
        Dim oDatosTicket As New evdeRia.clsDatosTicket

        Dim rsCaja As SqlClient.SqlDataReader = New evdeRia.clsMantCajas().ConsultaDatosCaja(BaseDeDatos, Servidor, Almacen, Caja)
        If rsCaja.Read() Then
            If Not IsDBNull(rsCaja("Membrete de vale de caja")) Then Membrete = rsCaja("Membrete de vale de caja")
            If Not IsDBNull(rsCaja("Leyenda de vale de caja")) Then Leyenda = rsCaja("Leyenda de vale de caja")
        End If
        rsCaja.Close()

        If Membrete > 0 Then AgregarRenglones(Renglones, oDatosTicket.DatosTicketEncabezado(BaseDeDatos, Servidor, Caja, Membrete))

        Dim rsVale As SqlClient.SqlDataReader = New evdeRia.clsMantValesDeCaja().ConsultaDatosVDC(BaseDeDatos, Servidor, Almacen, Caja, CInt(ValeDeCaja))
        If Not rsVale.Read() Then
            rsVale.Close()
            Return 1
        End If
        Renglones.Add(("", False))
        Renglones.Add(("VALE DE CAJA No. " & ValeDeCaja, True))
        If Not rsVale("Activo") Then Renglones.Add(("*** CANCELADO ***", True))
        Renglones.Add(("", False))
        Renglones.Add(("Almacen: " & Almacen & "   Caja: " & Caja, False))
        Renglones.Add(("Fecha: " & rsVale("Fecha").ToString & "   Hora: " & rsVale("Hora").ToString, False))
        Renglones.Add(("Usuario: " & rsVale("Usuario").ToString.Trim, False))
        Renglones.Add(("A favor de: " & rsVale("Nombre del cliente").ToString.Trim, False))
        Renglones.Add(("Concepto:", False))
        Renglones.Add((rsVale("Concepto").ToString.Trim, False))
        Renglones.Add(("Valor: $ " & Format(rsVale("Valor"), "#,###,##0.00"), False))
        Renglones.Add(("", False))
        Renglones.Add(("Recibi: ______________________________", False))
        rsVale.Close()

        If Leyenda > 0 Then
            Renglones.Add(("", False))
            AgregarRenglones(Renglones, oDatosTicket.DatosTicketLeyenda(BaseDeDatos, Servidor, Caja, Leyenda))
        End If

        Dim Documento As New Printing.PrintDocument With {.DocumentName = "Vale de caja " & ValeDeCaja}
        If ArchivoDeSalida <> "" Then
            Documento.PrinterSettings.PrintToFile = True
            Documento.PrinterSettings.PrintFileName = ArchivoDeSalida
        End If
        AddHandler Documento.PrintPage, Sub(s As Object, ev As Printing.PrintPageEventArgs) DibujarRenglones(ev, Renglones)
        Try
            Documento.Print()
        Catch ex As Exception
            Return 2
        End Try
        Return 0
    End Function

    ' Los renglones del membrete o de la leyenda, centrados.
    Private Sub AgregarRenglones(Renglones As List(Of (Texto As String, Centrado As Boolean)), rs As SqlClient.SqlDataReader)
        While rs.Read()
            Renglones.Add((rs("Descripcion").ToString.Trim, True))
        End While
        rs.Close()
    End Sub

    ' Cada renglón en un punto (Mono recorta el texto que se dibuja en un rectángulo de la página impresa).
    Private Sub DibujarRenglones(ev As Printing.PrintPageEventArgs, Renglones As List(Of (Texto As String, Centrado As Boolean)))
        Using Letra As New Font(FontFamily.GenericMonospace, 10)
            Dim y As Single = ev.MarginBounds.Top
            For Each Renglon In Renglones
                Dim x As Single = ev.MarginBounds.Left
                If Renglon.Centrado Then x += (ev.MarginBounds.Width - ev.Graphics.MeasureString(Renglon.Texto, Letra).Width) / 2
                ev.Graphics.DrawString(Renglon.Texto, Letra, Brushes.Black, x, y)
                y += Letra.GetHeight(ev.Graphics)
            Next
        End Using
        ev.HasMorePages = False
    End Sub
End Class
