Imports System.Xml

''' <summary>
''' Agrega la addenda RENMENO al XML de la factura: el archivo NombreXML en la ruta de facturas XML
''' del almacén, como lo deja clsFactura. Los elementos y atributos llevan los nombres de las
''' estructuras de clsRenmeno; el error, si lo hay, queda en CodError y MsgError.
''' </summary>
Public Class clsAddaRenmeno
    ''' <summary>
    ''' Source of the warehouse data; only the row of its "Almacen" table and the XML invoice folder
    ''' in that row are used here.
    ''' </summary>
    Private oFacturar As New evdeRia.clsFacturacion

    ''' <summary>
    ''' Any exception is caught at the end, for example a missing file or Detalle arrays of uneven
    ''' length. CodError and MsgError are written only on failure, so they keep whatever the caller
    ''' passed in when the addenda is saved.
    ''' </summary>
    Public Sub GenerarAddaRenmeno(ByVal SRV As String, ByVal BDD As String, ByVal Almacen As Integer, ByVal NombreXML As String,
                                  ByVal Serie As String, ByVal Folio As String,
                                  ByVal Factura As clsRenmeno.Renmeno.Factura, ByVal Moneda As clsRenmeno.Renmeno.Factura.Moneda,
                                  ByVal Proveedor As clsRenmeno.Renmeno.Factura.Proveedor, ByVal Entrega As clsRenmeno.Renmeno.Factura.Entrega,
                                  ByVal Detalle As clsRenmeno.Renmeno.Factura.Detalles.Detalle, ByVal Descuentos As clsRenmeno.Renmeno.Factura.Descuentos,
                                  ByVal Subtotal As clsRenmeno.Renmeno.Factura.Subtotal, ByVal Traslado As clsRenmeno.Renmeno.Factura.Traslados.Traslado,
                                  ByVal Retencion As clsRenmeno.Renmeno.Factura.Retenciones.Retencion, ByVal Total As clsRenmeno.Renmeno.Factura.Total,
                                  Optional ByRef CodError As String = "", Optional ByRef MsgError As String = "")
        Dim RAF_XML As String = "" ' Ruta archivo de facturas XML
        Dim dsInformacion As DataSet

        Try
            dsInformacion = oFacturar.DSDatosParaCancelar(BDD, SRV, Almacen)
            If dsInformacion.Tables("Almacen").Rows.Count > 0 Then
                ' With no warehouse row, RAF_XML stays empty and NombreXML is loaded and saved as
                ' given.
                RAF_XML = dsInformacion.Tables("Almacen").Rows(0).Item("Ruta archivo de facturas XML").ToString.Trim
            End If

            Dim Documento As New XmlDocument
            ' Keeps the loaded file's whitespace, so saving it back does not reformat the rest of
            ' the document.
            Documento.PreserveWhitespace = True
            Documento.Load(RAF_XML & NombreXML)

            ' La addenda va en cfdi:Addenda, el último hijo del comprobante, fuera del sello.
            Dim Comprobante As XmlElement = Documento.DocumentElement
            Dim Addenda As XmlElement = Nothing
            For Each Nodo As XmlNode In Comprobante.ChildNodes
                ' The match is by local name, so any prefix is accepted. If several Addenda
                ' children exist, the last one is used.
                If Nodo.LocalName = "Addenda" Then Addenda = Nodo
            Next
            If Addenda Is Nothing Then
                ' A new Addenda takes the root's prefix and namespace and becomes the root's last
                ' child.
                Addenda = Documento.CreateElement(Comprobante.Prefix, "Addenda", Comprobante.NamespaceURI)
                Comprobante.AppendChild(Addenda)
            End If

            ' Renmeno has no namespace. Each call appends another Renmeno, so running twice on one
            ' file leaves two of them.
            Dim Renmeno As XmlElement = Documento.CreateElement("Renmeno")
            Addenda.AppendChild(Renmeno)

            Dim eFactura As XmlElement = Elemento(Renmeno, "Factura", "version", Factura.version, "tipoDocumento", Factura.tipoDocumento,
                                                 "folio", Factura.folio, "fecha", Factura.fecha, "ordenCompra", Factura.ordenCompra,
                                                 "referencia1", Factura.referencia1, "referencia2", Factura.referencia2)
            Elemento(eFactura, "Moneda", "tipoMoneda", Moneda.tipoMoneda, "tipoCambio", Moneda.tipoCambio, "importeConLetra", Moneda.importeConLetra)
            Elemento(eFactura, "Proveedor", "codigo", Proveedor.codigo)
            Elemento(eFactura, "Entrega", "plantaEntrega", Entrega.plantaEntrega, "calle", Entrega.calle, "noExterior", Entrega.noExterior,
                     "noInterior", Entrega.noInterior, "codigoPostal", Entrega.codigoPostal)

            Dim eDetalles As XmlElement = Elemento(eFactura, "Detalles")
            ' Every Detalle array is read up to the upper bound of noLineaArticulo, so the other
            ' eight arrays must be at least that long.
            If Not IsNothing(Detalle.noLineaArticulo) Then
                For r As Integer = 0 To UBound(Detalle.noLineaArticulo)
                    Elemento(eDetalles, "Detalle", "noLineaArticulo", Detalle.noLineaArticulo(r), "codigoArticulo", Detalle.codigoArticulo(r),
                             "descripcion", Detalle.descripcion(r), "unidad", Detalle.unidad(r), "cantidad", Detalle.cantidad(r),
                             "precioSinIVA", Detalle.precioSinIVA(r), "precioConIVA", Detalle.precioConIVA(r),
                             "importeSinIVA", Detalle.importeSinIVA(r), "importeConIVA", Detalle.importeConIVA(r))
                Next
            End If

            ' A blank type skips the element, which matches ArmarAddenda clearing all three
            ' discount fields when the type is blank.
            If Not IsNothing(Descuentos.tipo) AndAlso Descuentos.tipo > "" Then
                Elemento(eFactura, "Descuentos", "tipo", Descuentos.tipo, "descripcion", Descuentos.descripcion, "importe", Descuentos.importe)
            End If

            Elemento(eFactura, "Subtotal", "importe", Subtotal.importe)

            ' Like Detalle, tasa and importe are read up to the bound of tipo.
            If Not IsNothing(Traslado.tipo) Then
                Dim eTraslados As XmlElement = Elemento(eFactura, "Traslados")
                For r As Integer = 0 To UBound(Traslado.tipo)
                    Elemento(eTraslados, "Traslado", "tipo", Traslado.tipo(r), "tasa", Traslado.tasa(r), "importe", Traslado.importe(r))
                Next
            End If

            If Not IsNothing(Retencion.tipo) Then
                Dim eRetenciones As XmlElement = Elemento(eFactura, "Retenciones")
                ' Same layout as Traslados: one child per grouped entry, and tipo sets the count.
                For r As Integer = 0 To UBound(Retencion.tipo)
                    Elemento(eRetenciones, "Retencion", "tipo", Retencion.tipo(r), "tasa", Retencion.tasa(r), "importe", Retencion.importe(r))
                Next
            End If

            Elemento(eFactura, "Total", "importe", Total.importe)

            ' Overwrites the invoice file in place, with the addenda added.
            Documento.Save(RAF_XML & NombreXML)
        Catch ex As Exception
            CodError = "ERR.ADDENDA"
            MsgError = "No se pudo agregar la addenda al XML " & Serie & Folio & ": " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Crea el elemento bajo Padre con los atributos en pares nombre, valor; los números se escriben
    ''' con punto decimal.
    ''' </summary>
    Private Function Elemento(ByVal Padre As XmlElement, ByVal Nombre As String, ByVal ParamArray Atributos() As Object) As XmlElement
        ' The element is created without a namespace, whatever the parent's namespace is.
        Dim Nuevo As XmlElement = Padre.OwnerDocument.CreateElement(Nombre)
        ' Atributos is read in name and value pairs. For example, five items give UBound 4, so i
        ' takes 0 and 2, and the fifth item is ignored. With no attributes, UBound is -1 and the
        ' loop does not run.
        For i As Integer = 0 To UBound(Atributos) - 1 Step 2
            Dim Valor As Object = Atributos(i + 1)
            ' XmlConvert writes Doubles in invariant form, so 0.16 is written as "0.16" whatever
            ' the culture. Other values use ToString and are trimmed, and Nothing becomes an empty
            ' attribute.
            If TypeOf Valor Is Double Then
                Nuevo.SetAttribute(Atributos(i), XmlConvert.ToString(CDbl(Valor)))
            Else
                Nuevo.SetAttribute(Atributos(i), If(Valor Is Nothing, "", Valor.ToString.Trim))
            End If
        Next
        ' The element is appended after being filled, and it is returned so callers can nest
        ' children under it, as Detalles and Traslados do.
        Padre.AppendChild(Nuevo)
        Return Nuevo
    End Function
End Class
