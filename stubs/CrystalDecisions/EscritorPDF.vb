' Plain PDF writer of the report stand-in: what ReportDocument.ExportToDisk writes, a title and the tables the report holds, in Courier, page after page.
Imports System.IO
Imports System.Text

Namespace CrystalDecisions.CrystalReports.Engine

    Friend Module EscritorPDF

        Private Const Ancho As Integer = 612, Alto As Integer = 792, Margen As Integer = 40
        Private Const Puntos As Integer = 8, Renglon As Integer = 10
        Private ReadOnly Columnas As Integer = CInt((Ancho - 2 * Margen) / (Puntos * 0.6))
        Private ReadOnly RenglonesPorPagina As Integer = (Alto - 2 * Margen) \ Renglon

        ''' <summary>Writes a PDF 1.4 file holding the title and, per table, its name and a line "Column: value; ..." per row.</summary>
        Public Sub Escribir(ByVal archivo As String, ByVal titulo As String, ByVal tablas As List(Of KeyValuePair(Of String, DataTable)))
            ' Only the title and each table's rows reach the file, as plain Courier text lines;
            ' the report's designed layout, formulas and grouping are never drawn, unlike Crystal
            ' Reports' ExportToDisk, which renders the designed report.
            Dim lineas As New List(Of String) From {titulo, ""}
            For Each par In tablas
                lineas.Add("[" & par.Key & "]")
                For Each fila As DataRow In par.Value.Rows
                    Dim partes As New List(Of String)
                    For Each columna As DataColumn In par.Value.Columns
                        Dim valor As Object = fila(columna)
                        ' A byte-array field, such as a picture, appears here only as its byte
                        ' count, where Crystal Reports would draw the image.
                        Dim texto As String = If(TypeOf valor Is Byte(), "(" & DirectCast(valor, Byte()).Length & " bytes)", Convert.ToString(valor).Trim)
                        partes.Add(columna.ColumnName & ": " & texto)
                    Next
                    Partir(String.Join("; ", partes), lineas)
                Next
                lineas.Add("")
            Next

            Dim paginas As New List(Of String)
            For inicio As Integer = 0 To Math.Max(lineas.Count - 1, 0) Step RenglonesPorPagina
                Dim contenido As New StringBuilder("BT /F1 " & Puntos & " Tf " & Renglon & " TL " & Margen & " " & (Alto - Margen) & " Td" & vbLf)
                For i As Integer = inicio To Math.Min(inicio + RenglonesPorPagina, lineas.Count) - 1
                    contenido.Append("(" & Escapar(lineas(i)) & ") Tj T*" & vbLf)
                Next
                contenido.Append("ET")
                paginas.Add(contenido.ToString)
            Next

            ' Objects: 1 catalogue, 2 page tree, 3 font, then a page and its content per page.
            Dim objetos As New List(Of String)
            Dim hijos As New StringBuilder
            For i As Integer = 0 To paginas.Count - 1
                hijos.Append((4 + 2 * i) & " 0 R ")
            Next
            objetos.Add("<< /Type /Catalog /Pages 2 0 R >>")
            objetos.Add("<< /Type /Pages /Kids [" & hijos.ToString.Trim & "] /Count " & paginas.Count & " >>")
            objetos.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>")
            For i As Integer = 0 To paginas.Count - 1
                objetos.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & Ancho & " " & Alto & "] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + 2 * i) & " 0 R >>")
                objetos.Add("<< /Length " & Latin1().GetByteCount(paginas(i)) & " >>" & vbLf & "stream" & vbLf & paginas(i) & vbLf & "endstream")
            Next

            Using salida As New MemoryStream
                Dim posiciones As New List(Of Long)
                Agregar(salida, "%PDF-1.4" & vbLf)
                For i As Integer = 0 To objetos.Count - 1
                    posiciones.Add(salida.Length)
                    Agregar(salida, (i + 1) & " 0 obj" & vbLf & objetos(i) & vbLf & "endobj" & vbLf)
                Next
                Dim xref As Long = salida.Length
                Agregar(salida, "xref" & vbLf & "0 " & (objetos.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each posicion As Long In posiciones
                    Agregar(salida, posicion.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                Agregar(salida, "trailer" & vbLf & "<< /Size " & (objetos.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
                File.WriteAllBytes(archivo, salida.ToArray)
            End Using
        End Sub

        Private Sub Partir(ByVal texto As String, ByVal lineas As List(Of String))
            Do
                lineas.Add(texto.Substring(0, Math.Min(Columnas, texto.Length)))
                texto = If(texto.Length > Columnas, "  " & texto.Substring(Columnas), "")
            Loop While texto.Length > 0
        End Sub

        ''' <summary>Text of a PDF string: backslash, parentheses escaped; what Latin-1 lacks becomes "?".</summary>
        Private Function Escapar(ByVal texto As String) As String
            Dim sb As New StringBuilder
            For Each c As Char In texto
                Select Case c
                    Case "\"c, "("c, ")"c : sb.Append("\"c).Append(c)
                    Case Else : sb.Append(If(AscW(c) < 32 OrElse AscW(c) > 255, "?"c, c))
                End Select
            Next
            Return sb.ToString
        End Function

        Private Function Latin1() As Encoding
            Return Encoding.GetEncoding(28591)
        End Function

        Private Sub Agregar(ByVal salida As Stream, ByVal texto As String)
            Dim bytes As Byte() = Latin1().GetBytes(texto)
            salida.Write(bytes, 0, bytes.Length)
        End Sub

    End Module

End Namespace
