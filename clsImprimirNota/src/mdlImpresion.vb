' Lo que comparten las clases de impresión (nota de venta, ticket, comprobante de pago, nota de crédito): el
' acomodo de los renglones en Columnas caracteres y su envío a la impresora predeterminada.
Public Module mdlImpresion

    ' Los renglones del membrete o de la leyenda, centrados.
    Public Sub AgregarRenglones(Renglones As List(Of String), rs As SqlClient.SqlDataReader, Columnas As Integer)
        While rs.Read()
            Renglones.Add(Centrado(rs("Descripcion").ToString.Trim, Columnas))
        End While
        rs.Close()
    End Sub

    Public Function Cortado(Texto As String, Columnas As Integer) As String
        Return If(Texto.Length > Columnas, Texto.Substring(0, Columnas), Texto)
    End Function

    ' El texto cortado o rellenado a Ancho caracteres.
    Public Function Ajustado(Texto As String, Ancho As Integer) As String
        Return If(Texto.Length > Ancho, Texto.Substring(0, Ancho), Texto.PadRight(Ancho))
    End Function

    Public Function Centrado(Texto As String, Columnas As Integer) As String
        Texto = Cortado(Texto, Columnas)
        Return Texto.PadLeft((Columnas + Texto.Length) \ 2)
    End Function

    ' El texto a la izquierda y el importe pegado al margen derecho.
    Public Function DosColumnas(Izquierda As String, Derecha As String, Columnas As Integer) As String
        Return Cortado(Izquierda, Columnas - Derecha.Length - 1).PadRight(Columnas - Derecha.Length) & Derecha
    End Function

    ' Manda los renglones a la impresora predeterminada (o a ArchivoDeSalida si no está vacío) con la letra de ancho fijo llevada
    ' a la escala en que caben Columnas caracteres (Mono da a la letra anchos de punto entero): con AnchoEnMm 0 en hojas del papel
    ' de la impresora, si no en un papel de ticket de AnchoEnMm de ancho y del largo de los renglones. Mono dibuja en puntos lo
    ' que recibe en centésimas de pulgada (achica la página): las posiciones van en puntos, y cada renglón en un punto.
    Public Sub MandarAImprimir(Nombre As String, Renglones As List(Of String), Columnas As Integer, AnchoEnMm As Integer, ArchivoDeSalida As String)
        Dim Margen As Integer = If(AnchoEnMm = 0, 50, 10)
        Dim Siguiente As Integer = 0
        Dim Escala, Alto As Single
        Using Letra As New Font(FontFamily.GenericMonospace, 10)
            Dim Documento As New Printing.PrintDocument With {.DocumentName = Nombre}
            If ArchivoDeSalida <> "" Then
                Documento.PrinterSettings.PrintToFile = True
                Documento.PrinterSettings.PrintFileName = ArchivoDeSalida
            End If
            Documento.DefaultPageSettings.Margins = New Printing.Margins(Margen, Margen, Margen, Margen)
            If AnchoEnMm > 0 Then
                Dim Ancho As Integer = CInt(AnchoEnMm / 25.4 * 100)
                Using Medida As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(Medida)
                    Escala = EscalaDeLaLetra(g, Letra, Columnas, Ancho - 2 * Margen)
                    Alto = g.MeasureString("Áj", Letra).Height
                End Using
                Documento.DefaultPageSettings.PaperSize = New Printing.PaperSize(Nombre, Ancho, CInt(2 * Margen + Renglones.Count * Alto * Escala / 0.72F))
            End If
            AddHandler Documento.PrintPage,
                Sub(s As Object, ev As Printing.PrintPageEventArgs)
                    If AnchoEnMm = 0 Then
                        Escala = EscalaDeLaLetra(ev.Graphics, Letra, Columnas, ev.MarginBounds.Width)
                        Alto = ev.Graphics.MeasureString("Áj", Letra).Height
                    End If
                    ev.Graphics.PageUnit = GraphicsUnit.Point
                    ev.Graphics.ScaleTransform(Escala, Escala)
                    Dim y As Single = ev.MarginBounds.Top * 0.72F / Escala
                    While Siguiente < Renglones.Count AndAlso (AnchoEnMm > 0 OrElse y + Alto <= ev.MarginBounds.Bottom * 0.72F / Escala)
                        ev.Graphics.DrawString(Renglones(Siguiente), Letra, Brushes.Black, ev.MarginBounds.Left * 0.72F / Escala, y, StringFormat.GenericTypographic)
                        y += Alto
                        Siguiente += 1
                    End While
                    ev.HasMorePages = Siguiente < Renglones.Count
                End Sub
            Documento.Print()
        End Using
    End Sub

    ' La escala en que Columnas caracteres de la letra ocupan Ancho centésimas de pulgada; deja g en puntos.
    Private Function EscalaDeLaLetra(g As Graphics, Letra As Font, Columnas As Integer, Ancho As Integer) As Single
        g.PageUnit = GraphicsUnit.Point
        Return Ancho * 0.72F / g.MeasureString(New String("0"c, Columnas), Letra, 100000, StringFormat.GenericTypographic).Width
    End Function
End Module
