''' <summary>
''' Defines value-type records that hold one version-3.2 invoice in memory: a header record with
''' scalar fields, and nested record types for addenda, stamp data, line items, issuer, taxes and
''' receiver. A nested Structure here declares a type, not a member, so Comprobante3_2 carries only
''' its own scalar fields. A caller declares each part separately, for example
''' Comprobante3_2.Emisor3_2. Repeating data are kept as one array per attribute, and each array
''' stays Nothing until ReDim gives it a size.
''' </summary>
Module mdlCFDI3_2
    ''' <summary>
    ''' The field has no As clause, so its type is Object and it holds the string. It is Public and
    ''' can be changed from anywhere in the project.
    ''' </summary>
    Public v32_Version = "3.2"
    Public cV32_Version = "1.0"

    Structure Comprobante3_2
        Dim version As String
        Dim serie As String
        Dim folio As String
        Dim fecha As String
        Dim sello As String
        Dim formaDePago As String
        Dim noCertificado As String
        Dim certificado As String
        Dim condicionesDePago As String
        ''' <summary>
        ''' Amounts are Double and start at 0, while String fields start as Nothing. An amount that
        ''' was never set therefore cannot be told apart from a real zero.
        ''' </summary>
        Dim subTotal As Double
        Dim descuento As Double
        Dim motivoDescuento As String
        Dim TipoCambio As String
        Dim Moneda As String
        Dim total As Double
        Dim ImporteEnLEtra As String
        Dim tipoDeComprobante As String
        Dim metodoDePago As String
        Dim LugarExpedicion As String
        Dim NumCtaPago As String
        Dim FolioFiscalOrig As String
        Dim SerieFolioFiscalOrig As String
        Dim FechaFolioFiscalOrig As String
        Dim MontoFolioFiscalOrig As String

        Dim Observaciones As String
        Structure Addenda3_2
            Dim Addenda() As String
        End Structure

        Structure Complemento3_2
            Dim version As String
            Dim UUID As String
            Dim FechaTimbrado As String
            Dim SelloCFD As String
            Dim noCertificadoSAT As String
            Dim SelloSAT As String
            ''' <summary>
            ''' This field holds a Windows Forms control rather than image bytes, so the record
            ''' depends on System.Windows.Forms. The field is Nothing until a PictureBox is
            ''' assigned, and copies of the structure share that same control.
            ''' </summary>
            Dim CodigoQR As PictureBox
            Dim CadenaOriginal As String
        End Structure


        Structure Conceptos3_2

            ''' <summary>
            ''' Each attribute is its own array. ReDim cantidad(2) gives three slots, 0 to 2.
            ''' Nothing keeps the sibling arrays the same length, so they must be resized together
            ''' for index i to describe one item.
            ''' </summary>
            Structure Concepto3_2
                Dim Secuencia() As Integer

                Dim cantidad() As Double
                Dim unidad() As String
                Dim noIdentificacion() As String
                Dim descripcion() As String
                Dim valorUnitario() As Double
                Dim importe() As Double

                Structure ComplementoConcepto3_2
                    Dim Secuencia() As Integer
                    Dim ComplementoConcepto() As String
                End Structure
                Structure CuentaPredial3_2
                    Dim Secuencia() As Integer
                    Dim Numero() As String
                End Structure

                ''' <summary>
                ''' This type shares its name with the type nested in Parte3_2, but the two are
                ''' distinct. Concepto3_2.InformacionAduanera3_2 has one sequence array, while
                ''' Concepto3_2.Parte3_2.InformacionAduanera3_2 has two, so code must use the
                ''' qualified name.
                ''' </summary>
                Structure InformacionAduanera3_2
                    Dim Secuencia() As Integer
                    Dim numero() As String
                    Dim fecha() As String
                    Dim aduana() As String
                End Structure

                Structure Parte3_2

                    Dim Secuencia() As Integer
                    ''' <summary>
                    ''' Part entries and their customs entries carry a pair of sequence arrays,
                    ''' Secuencia and Secuencia2, where concept-level records carry only one.
                    ''' </summary>
                    Dim Secuencia2() As Integer
                    Dim cantidad() As Double
                    Dim unidad() As String
                    Dim noIdentificacion() As String
                    Dim descripcion() As String
                    Dim valorUnitario() As Double
                    Dim importe() As Double

                    Structure InformacionAduanera3_2
                        Dim Secuencia() As Integer
                        Dim Secuencia2() As Integer
                        Dim numero() As String
                        Dim fecha() As String
                        Dim aduana() As String
                    End Structure
                End Structure
            End Structure


        End Structure

        Structure Emisor3_2
            ''' <summary>
            ''' numero is Integer here, while Receptor3_2.numero is a String, so copying numbers
            ''' between them needs a conversion.
            ''' </summary>
            Dim numero As Integer
            Dim rfc As String
            Dim nombre As String

            Structure DomicilioFiscal3_2
                Dim calle As String
                Dim noExterior As String
                Dim noInterior As String
                Dim colonia As String
                Dim localidad As String
                Dim referencia As String
                Dim municipio As String
                Dim estado As String
                Dim pais As String
                Dim codigoPostal As String
                Dim telefono As String
            End Structure

            Structure ExpedidoEn3_2
                Dim numero As Integer
                Dim nombre As String
                Dim Calle As String
                Dim noExterior As String
                Dim noInterior As String
                Dim colonia As String
                Dim localidad As String
                Dim referencia As String
                Dim municipio As String
                Dim estado As String
                Dim pais As String
                Dim codigoPostal As String
            End Structure

            Structure RegimenFiscal3_2
                Dim Regimen() As String
            End Structure

        End Structure

        ''' <summary>
        ''' These totals are plain Doubles kept apart from the Retencion3_2 and Traslado3_2 arrays.
        ''' Nothing here sums those arrays into them, so they match only if the caller keeps them in
        ''' step.
        ''' </summary>
        Structure Impuestos3_2
            Dim totalImpuestosRetenidos As Double
            Dim totalImpuestosTrasladados As Double

            Structure Retenciones3_2
                ''' <summary>
                ''' The full name is Comprobante3_2.Impuestos3_2.Retenciones3_2.Retencion3_2. The
                ''' outer Retenciones3_2 has no fields and only groups this type.
                ''' </summary>
                Structure Retencion3_2
                    Dim Secuencia() As Integer
                    Dim impuesto() As String
                    Dim importe() As Double

                End Structure
            End Structure

            Structure Traslados3_2
                Structure Traslado3_2
                    Dim Secuencia() As Integer
                    Dim impuesto() As String
                    Dim tasa() As Double
                    Dim importe() As Double

                End Structure
            End Structure
        End Structure

        Structure Receptor3_2
            Dim numero As String
            Dim rfc As String
            Dim nombre As String
            Structure Domicilio3_2
                Dim calle As String
                Dim noExterior As String
                Dim noInterior As String
                Dim colonia As String
                Dim localidad As String
                Dim referencia As String
                Dim municipio As String
                Dim estado As String
                Dim pais As String
                Dim codigoPostal As String
                Dim telefono As String
            End Structure

        End Structure

    End Structure
End Module
