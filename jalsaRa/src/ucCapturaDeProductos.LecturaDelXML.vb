' Reads a CFDI 3.3 XML file in one forward pass with XmlTextReader, copies its attributes into the
' caller's structures, then shows serie, folio and recomputed amounts in the control's text boxes.
' Header, issuer, receiver, related-document and total-tax attributes go straight into their
' structures. Concept attributes and per-concept Traslado and Retencion attributes are handed,
' with a buffer and the attribute name, to AgregarValorAlArray or AgregarTrasladoAlArray. The
' three buffers gain a column after each cfdi:Concepto. After the pass, the buffers are copied
' into the concept arrays and summed. The class-level flag ProcesarImpuestos is set on entering
' cfdi:Conceptos and cleared on leaving it, and it decides whether tax attributes are buffered at
' all.
Imports System.Xml

Partial Public Class ucCapturaDeProductos
    Inherits System.Windows.Forms.UserControl


#Region "Cosas del XML de manera manual"

    ''' <summary>
    ''' Streams the CFDI file once and fills the ByRef structures and the capture text boxes.
    ''' Returns False when the file does not exist or cannot be read completely.
    ''' </summary>
    Private Function ProcesarXMLxManual(ByVal Archivo As String,
                                        ByRef Comprobante As mdlCFDI3_3.Comprobante3_3,
                                        ByRef Relacionados As mdlCFDI3_3.Comprobante3_3.Relacionados3_3,
                                        ByRef Relacionado As mdlCFDI3_3.Comprobante3_3.Relacionados3_3.Relacionado3_3,
                                        ByRef Emisor As mdlCFDI3_3.Comprobante3_3.Emisor3_3,
                                        ByRef Receptor As mdlCFDI3_3.Comprobante3_3.Receptor3_3,
                                        ByRef Concepto As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3,
                                        ByRef ConImpT As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                        ByRef ConImpR As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                        ByRef ConIA As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.InformacionAduanera3_3,
                                        ByRef ConCP As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.CuentaPredial3_3,
                                        ByRef ConCC As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.ComplementoConcepto3_3,
                                        ByRef ConPT As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3,
                                        ByRef ConPTIA As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3.InformacionAduanera3_3,
                                        ByRef Impuestos As mdlCFDI3_3.Comprobante3_3.Impuestos3_3,
                                        ByRef ImpR As mdlCFDI3_3.Comprobante3_3.Impuestos3_3.Retenciones3_3.Retencion3_3,
                                        ByRef ImpT As mdlCFDI3_3.Comprobante3_3.Impuestos3_3.Traslados3_3.Traslado3_3,
                                        ByRef Complemento As mdlCFDI3_3.Comprobante3_3.Complementos3_3,
                                        ByRef Addenda As mdlCFDI3_3.Comprobante3_3.Addenda3_3) As Boolean

        ' Rows are attributes and columns are concepts: 9 rows here, ClaveProdServ to Descuento.
        ' The concept index is the last dimension because ReDim Preserve can only resize that one.
        ' Column 0 is open from the start.
        Dim ItemsXConceptos(8, 0) As Object
        ' Five rows, in the order the copy loops read them: Base, Impuesto, TipoFactor,
        ' TasaOCuota, Importe. This buffer and the next one always have as many columns as
        ' ItemsXConceptos.
        Dim ItemsXImpTconceptos(4, 0) As Object
        Dim ItemsXIMpRconceptos(4, 0) As Object

        ' Becomes the return value. It turns False on a missing file or on a read error, but the
        ' copy-out and the text boxes below run in both cases.
        Dim Continuar As Boolean = True

        ' dSubt, dImpT and dImpR are filled by the copy loops, and the displayed total is derived
        ' from those three.
        Dim dImporte As Decimal = 0.0
        Dim dImpR As Decimal = 0.0
        Dim dImpT As Decimal = 0.0
        Dim dSubt As Decimal = 0.0
        Dim dDesc As Decimal = 0.0
        Dim dTotal As Decimal = 0.0


        If Not System.IO.File.Exists(Archivo.Trim) Then
            MsgBox("El archivo [" & Archivo.Trim & "] No existe o ha sido removido.", MsgBoxStyle.Critical, "ARCHIVO NO ENCONTRADO")
            Continuar = False
        End If

        If Continuar Then
            Dim reader As XmlTextReader = Nothing
            Dim xmldoc As System.Xml.XmlDocument = Nothing

            reader = New XmlTextReader(Archivo.Trim)
            ' With no resolver, the reader does not fetch external DTDs or entities that the file
            ' refers to.
            reader.XmlResolver = Nothing

            ' These arrays run in parallel, with one slot per element in document order: its
            ' depth, the node recorded as its parent, and the node looked up for it.
            Dim xDepths() As Integer = Nothing
            Dim xNodes() As Xml.XmlNode = Nothing

            Dim xNodesParents() As Xml.XmlNode = Nothing
            Dim xNodeParent As Xml.XmlNode = Nothing

            ' The root element has no earlier, shallower entry, so the backward search below is
            ' skipped for it.
            Dim IsItTheFirst As Boolean = True

            Dim objCurrentNode As Xml.XmlNode = Nothing, objGenericXMLNode As Xml.XmlNode = Nothing
            Dim objntitled As System.Xml.XmlAttribute = Nothing


            Dim sCurrentNodeName As String = ""

            ' Any exception while reading ends the loop. Values gathered up to that point are
            ' still copied out, and the function returns False.
            Try
                ' Only Element, Text and EndElement nodes are handled. Declarations, whitespace
                ' and comments fall through the Select.
                While reader.Read()
                    Select Case reader.NodeType
                        Case XmlNodeType.Element ' The node is an element.
                            '--- BEGIN Para el arbol
                            If IsNothing(xDepths) Then
                                ReDim xDepths(0)
                                ReDim xNodesParents(0)
                                ReDim xNodes(0)
                            Else
                                ReDim Preserve xDepths(UBound(xDepths) + 1)
                                ReDim Preserve xNodesParents(UBound(xNodesParents) + 1)
                                ReDim Preserve xNodes(UBound(xNodes) + 1)
                            End If

                            ' The element name is kept in sCurrentNodeName because once the reader
                            ' moves onto attributes, reader.Name returns attribute names.
                            xDepths(UBound(xDepths)) = reader.Depth
                            sCurrentNodeName = reader.Name

                            xNodesParents(UBound(xNodesParents)) = xNodeParent

                            If IsItTheFirst Then
                                IsItTheFirst = False
                            Else
                                ' Scanning back from the newest slot finds the nearest earlier
                                ' element with a smaller depth, which is the current element's
                                ' parent. For example, with root at depth 0, Emisor at 1 and
                                ' Receptor at 1, the scan for Receptor skips itself and Emisor and
                                ' stops at the root.
                                For i As Integer = UBound(xDepths) To 0 Step -1

                                    If xDepths(i) < reader.Depth Then
                                        xNodes(UBound(xNodes)) = xNodesParents(i)
                                        Exit For
                                    End If

                                Next
                            End If

                            '--- END


                            System.Diagnostics.Debug.Print("<" & reader.Name)

                            ' This start check ignores case. The check that clears the flag at the
                            ' end element compares the exact text "cfdi:Conceptos".
                            If UCase(reader.Name) = UCase("cfdi:Conceptos") Then ProcesarImpuestos = True


                            ' Attributes are dispatched on the element name kept in
                            ' sCurrentNodeName.
                            If reader.HasAttributes Then
                                ' MoveToNextAttribute leaves the reader on an attribute. The next
                                ' Read continues with the element's content either way.
                                Do While reader.MoveToNextAttribute() ' Read the attributes.

                                    System.Diagnostics.Debug.Print(" {0}='{1}'", reader.Name, reader.Value)

                                    ' Element names are compared exactly, with the cfdi prefix as
                                    ' written, while attribute names are compared ignoring case. A
                                    ' file that binds the same namespace to another prefix matches
                                    ' none of these branches.
                                    If sCurrentNodeName = "cfdi:Comprobante" Then
                                        If UCase(reader.Name) = UCase("Version") Then
                                            Comprobante.Version = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("Serie") Then
                                            Comprobante.Serie = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("Folio") Then
                                            Comprobante.Folio = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("Fecha") Then
                                            Comprobante.Fecha = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("Sello") Then
                                            Comprobante.Sello = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("FormaDePago") Then
                                            Comprobante.FormaDePago = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("NoCertificado") Then
                                            Comprobante.NoCertificado = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("Certificado") Then
                                            Comprobante.Certificado = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("CondicionesDePago") Then
                                            Comprobante.CondicionesDePago = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("SubTotal") Then
                                            Comprobante.SubTotal = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("Descuento") Then
                                            Comprobante.Descuento = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("Moneda") Then
                                            Comprobante.Moneda = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("TipoCambio") Then
                                            Comprobante.TipoCambio = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("Total") Then
                                            Comprobante.Total = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("ImporteEnLetra") Then
                                            Comprobante.ImporteEnLEtra = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("TipoDeComprobante") Then
                                            Comprobante.TipoDeComprobante = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("MetodoPago") Then
                                            Comprobante.MetodoPago = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("LugarExpedicion") Then
                                            Comprobante.LugarExpedicion = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("Confirmacion") Then
                                            Comprobante.Confirmacion = reader.Value
                                        End If

                                    ElseIf sCurrentNodeName = "cfdi:Relacionados" Then
                                        ' If an attribute appears on several elements of the same
                                        ' name, each one overwrites the last, so the value from
                                        ' the last one read remains.
                                        If UCase(reader.Name) = UCase("TipoDeRelacion") Then
                                            Relacionados.TipoDeRelacion = reader.Value
                                        End If

                                    ElseIf sCurrentNodeName = "cfdi:Relacionado" Then
                                        ' Only slot 0 is written, so Relacionado.UUID must already
                                        ' have at least one element. With several cfdi:Relacionado
                                        ' elements, the last UUID read is the one kept.
                                        If UCase(reader.Name) = UCase("UUID") Then
                                            Relacionado.UUID(0) = reader.Value
                                        End If

                                    ElseIf sCurrentNodeName = "cfdi:Emisor" Then

                                        If UCase(reader.Name) = UCase("Rfc") Then
                                            Emisor.Rfc = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("Nombre") Then
                                            Emisor.Nombre = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("RegimenFiscal") Then
                                            Emisor.RegimenFiscal = reader.Value
                                        End If

                                    ElseIf sCurrentNodeName = "cfdi:Receptor" Then

                                        If UCase(reader.Name) = UCase("Rfc") Then
                                            Receptor.Rfc = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("Nombre") Then
                                            Receptor.Nombre = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("ResidenciaFiscal") Then
                                            Receptor.ResidenciaFiscal = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("NumRegIdTrib") Then
                                            Receptor.NumRegIdTrib = reader.Value
                                        ElseIf UCase(reader.Name) = UCase("UsoCFDI") Then
                                            Receptor.UsoCFDI = reader.Value
                                        End If

                                    ElseIf sCurrentNodeName = "cfdi:Concepto" Then
                                        ' The copy loop below reads rows 0 to 8 in this same
                                        ' attribute order, so the helper has to put each name in
                                        ' the matching row of the open column.
                                        If UCase(reader.Name) = UCase("ClaveProdServ") Then
                                            AgregarValorAlArray(ItemsXConceptos, "ClaveProdServ", reader.Value)

                                        ElseIf UCase(reader.Name) = UCase("NoIdentificacion") Then
                                            AgregarValorAlArray(ItemsXConceptos, "NoIdentificacion", reader.Value)

                                        ElseIf UCase(reader.Name) = UCase("Cantidad") Then
                                            AgregarValorAlArray(ItemsXConceptos, "Cantidad", reader.Value)

                                        ElseIf UCase(reader.Name) = UCase("ClaveUnidad") Then
                                            AgregarValorAlArray(ItemsXConceptos, "ClaveUnidad", reader.Value)

                                        ElseIf UCase(reader.Name) = UCase("Unidad") Then
                                            AgregarValorAlArray(ItemsXConceptos, "Unidad", reader.Value)

                                        ElseIf UCase(reader.Name) = UCase("Descripcion") Then
                                            AgregarValorAlArray(ItemsXConceptos, "Descripcion", reader.Value)

                                        ElseIf UCase(reader.Name) = UCase("ValorUnitario") Then
                                            AgregarValorAlArray(ItemsXConceptos, "ValorUnitario", reader.Value)

                                        ElseIf UCase(reader.Name) = UCase("Importe") Then
                                            AgregarValorAlArray(ItemsXConceptos, "Importe", reader.Value)

                                        ElseIf UCase(reader.Name) = UCase("Descuento") Then
                                            AgregarValorAlArray(ItemsXConceptos, "Descuento", reader.Value)
                                        End If

                                    ElseIf sCurrentNodeName = "cfdi:Impuestos" Then
                                        ' This branch runs for any cfdi:Impuestos element,
                                        ' whatever the value of ProcesarImpuestos, and the last
                                        ' one read that carries these attributes wins.
                                        If UCase(reader.Name) = UCase("totalImpuestosRetenidos") Then
                                            Impuestos.TotalImpuestosRetenidos = reader.Value

                                        ElseIf UCase(reader.Name) = UCase("totalImpuestosTrasladados") Then
                                            Impuestos.TotalImpuestosTrasladados = reader.Value
                                        End If

                                    ElseIf sCurrentNodeName = "cfdi:Traslado" Then


                                        ' Traslado attributes are buffered only between the start
                                        ' and end of cfdi:Conceptos. Traslados outside that block
                                        ' are read but not stored.
                                        If ProcesarImpuestos Then

                                            ' Fixed names are passed in row order 0 to 4, matching
                                            ' the copy loop for ConImpT.
                                            If UCase(reader.Name) = UCase("Base") Then
                                                AgregarTrasladoAlArray(ItemsXImpTconceptos, "Base", reader.Value)

                                            ElseIf UCase(reader.Name) = UCase("Impuesto") Then
                                                AgregarTrasladoAlArray(ItemsXImpTconceptos, "Impuesto", reader.Value)

                                            ElseIf UCase(reader.Name) = UCase("TipoFactor") Then
                                                AgregarTrasladoAlArray(ItemsXImpTconceptos, "TipoFactor", reader.Value)

                                            ElseIf UCase(reader.Name) = UCase("TasaOCuota") Then
                                                AgregarTrasladoAlArray(ItemsXImpTconceptos, "TasaOCuota", reader.Value)

                                            ElseIf UCase(reader.Name) = UCase("Importe") Then
                                                AgregarTrasladoAlArray(ItemsXImpTconceptos, "Importe", reader.Value)
                                            End If
                                        End If

                                    ElseIf sCurrentNodeName = "cfdi:Retencion" Then

                                        ' Unlike the Traslado branch, the attribute name is passed
                                        ' exactly as it appears in the file, with its original
                                        ' case, and every attribute of the element is passed on.
                                        If ProcesarImpuestos Then
                                            ' Los atributos de la retención son los del traslado (Base, Impuesto, TipoFactor, TasaOCuota, Importe).
                                            AgregarTrasladoAlArray(ItemsXIMpRconceptos, reader.Name, reader.Value)
                                        End If


                                        '------------------------ pagos:*
                                    ElseIf sCurrentNodeName = "pago10:DoctoRelacionado" Then
                                    End If

                                Loop

                            End If

                            ' IsEmptyElement is only meaningful when the reader sits on the
                            ' element node, so the reader is moved back there from the last
                            ' attribute.
                            reader.MoveToElement()
                            ' A self-closing concept raises no EndElement, so its column is closed
                            ' here instead.
                            If sCurrentNodeName = "cfdi:Concepto" AndAlso reader.IsEmptyElement Then
                                ReDim Preserve ItemsXConceptos(8, UBound(ItemsXConceptos, 2) + 1)
                                ReDim Preserve ItemsXImpTconceptos(4, UBound(ItemsXImpTconceptos, 2) + 1)
                                ReDim Preserve ItemsXIMpRconceptos(4, UBound(ItemsXIMpRconceptos, 2) + 1)
                            End If

                            System.Diagnostics.Debug.Print(">")
                        Case XmlNodeType.Text ' The node is Text. 
                            System.Diagnostics.Debug.Print(reader.Value)

                        Case XmlNodeType.EndElement ' Display the end of the element.
                            System.Diagnostics.Debug.Print("</" & reader.Name)

                            ' An empty element written as <cfdi:Concepto ... /> raises no
                            ' EndElement, so its column is advanced when the element is read.
                            ' The three arrays grow together so that
                            ' column h refers to the same concept in each.
                            If reader.Name = "cfdi:Concepto" Then
                                ReDim Preserve ItemsXConceptos(8, UBound(ItemsXConceptos, 2) + 1)
                                ReDim Preserve ItemsXImpTconceptos(4, UBound(ItemsXImpTconceptos, 2) + 1)
                                ReDim Preserve ItemsXIMpRconceptos(4, UBound(ItemsXIMpRconceptos, 2) + 1)

                            ElseIf reader.Name = "cfdi:Conceptos" Then
                                ' The exact name is required here. Once the flag is cleared, the
                                ' Traslado and Retencion elements that follow are no longer
                                ' buffered.
                                ProcesarImpuestos = False
                            End If

                            System.Diagnostics.Debug.Print(">")


                    End Select
                End While
            Catch ex As Exception
                ' The exception message is shown and Continuar turns False. Columns already closed
                ' are still copied out below.
                MsgBox("El archivo [" & Archivo.Trim & "] no se pudo leer completo. " & ex.Message, MsgBoxStyle.Critical, "ERROR AL LEER EL ARCHIVO")
                Continuar = False
            End Try

            ' Dispose is outside the Try, so it runs after a normal end and after a caught error,
            ' releasing the file.
            reader.Dispose()
        End If


        ' The last column is always the one opened after the final concept and left unfilled, so
        ' the loop stops before it. With two concepts, columns 0 to 2 exist and h runs 0 to 1.
        ' With no concepts or a missing file, UBound is 0, no pass runs, and the caller's Concepto
        ' arrays stay as they were.
        For h As Integer = 0 To UBound(ItemsXConceptos, 2) - 1
            ' Resizing to h on each pass leaves every array with exactly one element per concept.
            ' At h = 0, a longer array passed in by the caller is cut to one element.
            ReDim Preserve Concepto.ClaveProdServ(h)
            ReDim Preserve Concepto.NoIdentificacion(h)
            ReDim Preserve Concepto.Cantidad(h)
            ReDim Preserve Concepto.ClaveUnidad(h)
            ReDim Preserve Concepto.Unidad(h)
            ReDim Preserve Concepto.Descripcion(h)
            ReDim Preserve Concepto.ValorUnitario(h)
            ReDim Preserve Concepto.Importe(h)
            ReDim Preserve Concepto.Descuento(h)

            Concepto.ClaveProdServ(h) = ItemsXConceptos(0, h)
            Concepto.NoIdentificacion(h) = ItemsXConceptos(1, h)
            Concepto.Cantidad(h) = ItemsXConceptos(2, h)
            Concepto.ClaveUnidad(h) = ItemsXConceptos(3, h)
            Concepto.Unidad(h) = ItemsXConceptos(4, h)
            Concepto.Descripcion(h) = ItemsXConceptos(5, h)
            Concepto.ValorUnitario(h) = ItemsXConceptos(6, h)
            Concepto.Importe(h) = ItemsXConceptos(7, h)
            Concepto.Descuento(h) = ItemsXConceptos(8, h)

            ' Only row 7 (Importe) is summed. Row 8 (Descuento) is copied but never subtracted.
            ' The Object value is converted at run time, so text that is not a number raises an
            ' exception here, outside the Try.
            dSubt = dSubt + ItemsXConceptos(7, h)
        Next


        ' This loop runs once per concept because the tax buffers grew in step with
        ' ItemsXConceptos. Column h holds whatever the helper stored for concept h.
        For h As Integer = 0 To UBound(ItemsXImpTconceptos, 2) - 1
            ReDim Preserve ConImpT.Base(h)
            ReDim Preserve ConImpT.impuesto(h)
            ReDim Preserve ConImpT.TipoFactor(h)
            ReDim Preserve ConImpT.TasaOCuota(h)
            ReDim Preserve ConImpT.importe(h)

            ConImpT.Base(h) = ItemsXImpTconceptos(0, h)
            ConImpT.impuesto(h) = ItemsXImpTconceptos(1, h)
            ConImpT.TipoFactor(h) = ItemsXImpTconceptos(2, h)
            ConImpT.TasaOCuota(h) = ItemsXImpTconceptos(3, h)
            ConImpT.importe(h) = ItemsXImpTconceptos(4, h)

            dImpT = dImpT + ItemsXImpTconceptos(4, h)
        Next

        ' ConImpR is filled the same way as ConImpT, and row 4 (Importe) feeds dImpR.
        For h As Integer = 0 To UBound(ItemsXIMpRconceptos, 2) - 1
            ReDim Preserve ConImpR.Base(h)
            ReDim Preserve ConImpR.impuesto(h)
            ReDim Preserve ConImpR.TipoFactor(h)
            ReDim Preserve ConImpR.TasaOCuota(h)
            ReDim Preserve ConImpR.importe(h)

            ConImpR.Base(h) = ItemsXIMpRconceptos(0, h)
            ConImpR.impuesto(h) = ItemsXIMpRconceptos(1, h)
            ConImpR.TipoFactor(h) = ItemsXIMpRconceptos(2, h)
            ConImpR.TasaOCuota(h) = ItemsXIMpRconceptos(3, h)
            ConImpR.importe(h) = ItemsXIMpRconceptos(4, h)

            dImpR = dImpR + ItemsXIMpRconceptos(4, h)
        Next


        ' Serie and Folio are trimmed without a check, so they need a value, either from the file
        ' or set by the caller beforehand. The amounts below come from the buffers, not from the
        ' SubTotal or Total attributes. For example, Importes of 100 and 50, traslados of 16 and
        ' 8, and one retención of 10 give a subtotal of 150.00, taxes of 24.00 and 10.00, and a
        ' total of 150 + 24 − 10 = 164.00, with separators from the current culture.
        tbSerie.Text = Comprobante.Serie.Trim

        tbFactura.Text = Comprobante.Folio.Trim

        ' -------------------------- CALCULAR ENTRE CONCEPTOS

        tbSubTotal.Text = Format(dSubt, "###,###,###,##0.00")


        ' -------------------------- CALCULAR ENTRE CONCEPTOS
        tbImpuestosR.Text = Format(dImpR, "###,###,###,##0.00")

        ' -------------------------- CALCULAR ENTRE CONCEPTOS
        tbImpuestosT.Text = Format(dImpT, "###,###,###,##0.00")

        ' -------------------------- CALCULAR ENTRE CONCEPTOS
        tbTotal.Text = Format(dSubt + dImpT - dImpR, "###,###,###,##0.00")

        ' Pending window messages are processed so the new text box values are painted before
        ' control returns to the caller.
        Application.DoEvents()
        ' Even when this is False, the ByRef arguments and text boxes already hold whatever was
        ' read.
        Return Continuar


    End Function

#End Region


End Class
