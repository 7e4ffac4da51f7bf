' Declares the data shapes that hold CFDI 4.0 values: the invoice header with its issuer,
' receiver, line-item, tax, global-information and related-document parts, the fiscal stamp, a
' cancellation request, the payment complement and a retention document. The module has no
' methods. It only supplies public fields and Structure types that other code fills and reads.
' Nesting here only scopes a type name, so Comprobante4_0 holds no Emisor4_0 field, and callers
' keep one variable per part, such as Dim e As Comprobante4_0.Emisor4_0. Repeating nodes use
' parallel arrays, where one index is one row across every array of the same structure.
Imports evdeRia.clsMantProductos
Imports clsCapturarPagoCXP

Module mdlCFDI4_0

    '*****************************************************************
    '***************************** 4.0 *******************************

    Public v40_Version = "4.0"
    ''' <summary>
    ''' Like v40_Version, this field has no As clause, so under Option Strict Off it is typed Object
    ''' and holds its String through late binding.
    ''' </summary>
    Public cV40_Version = "2.0"
    ''' <summary>
    ''' Holds one stamp as scalar fields, so unlike the line-item structures it needs no array
    ''' allocation before use.
    ''' </summary>
    Public Structure TimbreFiscalDigital4_0
        Dim Version As String
        Dim UUID As String
        Dim FechaTimbrado As String
        Dim RfcProvCertif As String
        Dim Leyenda As String
        Dim SelloCFD As String
        Dim NoCertificadoSAT As String
        Dim SelloSAT As String
        Dim CodigoQR As Byte
        Dim CadenaOriginal As String
    End Structure

    ''' <summary>
    ''' Header values of one invoice as scalars. The Structures declared inside add no storage to a
    ''' Comprobante4_0 value, so copying a header copies no issuer, receiver or concept data.
    ''' </summary>
    Public Structure Comprobante4_0
        Dim Version As String
        Dim Serie As String
        Dim Folio As String
        Dim Fecha As String
        Dim Sello As String
        Dim FormaDePago As String
        Dim NoCertificado As String
        Dim Certificado As String
        Dim CondicionesDePago As String
        Dim SubTotal As Double
        Dim Descuento As Double
        Dim Moneda As String
        Dim TipoCambio As Double
        Dim Total As Double
        Dim ImporteEnLEtra As String
        Dim TipoDeComprobante As String
        Dim Exportacion As String
        Dim MetodoPago As String
        Dim LugarExpedicion As String
        Dim Confirmacion As String


        ''' <summary>
        ''' Dim fields in a Structure are Public, so callers set Rfc, Nombre and RegimenFiscal
        ''' directly on a Comprobante4_0.Emisor4_0 variable.
        ''' </summary>
        Public Structure Emisor4_0

            Dim Numero As Integer
            Dim Rfc As String
            Dim Nombre As String
            Dim RegimenFiscal As String
            Dim FacAtrAdquiriente As String

        End Structure

        Public Structure Receptor4_0
            Dim Numero As Integer
            Dim Rfc As String
            Dim Nombre As String
            Dim DomicilioFiscalReceptor As String
            Dim ResidenciaFiscal As String
            Dim NumRegIdTrib As String
            Dim RegimenFiscalReceptor As String
            Dim UsoCFDI As String
        End Structure

        Public Structure Conceptos4_0
            ''' <summary>
            ''' Line items are stored by column: item i is Secuencia(i), ClaveProdServ(i),
            ''' Cantidad(i) and so on. Every array starts as Nothing, so each one must be ReDim'd to
            ''' the same bound before writing. If ReDim Preserve is applied to one array alone, an
            ''' index that is valid there throws on the others. For two items, ReDim every array to
            ''' (1) and fill indexes 0 and 1.
            ''' </summary>
            Structure Concepto4_0
                ''' <summary>
                ''' Assigning one Concepto4_0 to another copies the array references, not the
                ''' arrays, so writing an element through either copy changes both.
                ''' </summary>
                Dim Secuencia() As Integer
                Dim ClaveProdServ() As String
                Dim NoIdentificacion() As String
                Dim Cantidad() As Double
                Dim ClaveUnidad() As String
                Dim Unidad() As String
                Dim Descripcion() As String
                Dim ValorUnitario() As Double
                Dim Importe() As Double
                Dim Descuento() As Double
                Dim ObjetoImp() As String

                ''' <summary>
                ''' Third-party data keeps its own parallel arrays and its own Secuencia, with a
                ''' length independent of the concept arrays. Only the values stored in Secuencia
                ''' relate an entry to a concept.
                ''' </summary>
                Public Structure ACuentaTerceros4_0
                    Dim Secuencia() As Integer
                    Dim RfcACuentaTerceros() As String
                    Dim NombreACuentaTerceros() As String
                    Dim RegimenFiscalACuentaTerceros() As String
                    Dim DomicilioFiscalACuentaTerceros() As String

                End Structure
                ''' <summary>
                ''' Per-item taxes. This type is distinct from the document-level
                ''' Comprobante4_0.Impuestos4_0, so a value of one cannot be assigned to the other.
                ''' </summary>
                Public Structure Impuestos4_0
                    Public Structure Traslados4_0
                        ''' <summary>
                        ''' Row k is Base(k), Impuesto(k), TipoFactor(k), TasaOCuota(k) and
                        ''' Importe(k). TasaOCuota is a String while Base and Importe are Double, so
                        ''' arithmetic on the rate needs a conversion first.
                        ''' </summary>
                        Structure Traslado4_0
                            Dim Secuencia() As Integer
                            Dim Base() As Double
                            Dim Impuesto() As String
                            Dim TipoFactor() As String
                            Dim TasaOCuota() As String
                            Dim Importe() As Double
                            Dim ClaveImpuesto() As String
                            Dim Porcentaje() As Integer
                        End Structure
                    End Structure
                    Public Structure Retenciones4_0
                        ''' <summary>
                        ''' Withheld taxes with the same columns as Traslado4_0. The two are
                        ''' separate types, so a helper written for one does not accept the other.
                        ''' </summary>
                        Structure Retencion4_0
                            Dim Secuencia() As Integer
                            Dim Base() As Double
                            Dim Impuesto() As String
                            Dim TipoFactor() As String
                            Dim TasaOCuota() As String
                            Dim Importe() As Double
                            Dim ClaveImpuesto() As String
                            Dim Porcentaje() As Integer
                        End Structure
                    End Structure
                End Structure
                ''' <summary>
                ''' Public here gives the same access as Dim inside a Structure. Both arrays are
                ''' Nothing until allocated.
                ''' </summary>
                Structure InformacionAduanera4_0
                    Public Secuencia() As Integer
                    Public NumeroPedimento() As String

                End Structure

                Public Structure ComplementoConcepto4_0
                    Dim Secuencia() As Integer
                    Dim ComplementoConcepto() As String
                End Structure

                Public Structure Parte4_0
                    Dim Secuencia() As Integer
                    Dim ClaveProdServ() As String
                    Dim NoIdentificacion() As String
                    Dim Cantidad() As Double
                    Dim Unidad() As String
                    Dim Descripcion() As String
                    Dim ValorUnitario() As Double
                    Dim Importe() As Double
                    ''' <summary>
                    ''' Shares its name with Concepto4_0.InformacionAduanera4_0 but is a different
                    ''' type because it is nested in Parte4_0, so only the qualified name tells them
                    ''' apart.
                    ''' </summary>
                    Public Structure InformacionAduanera4_0
                        Dim Secuencia() As Integer
                        Dim NumeroPedimento() As String
                    End Structure
                End Structure
                Public Structure CuentaPredial4_0
                    Dim Secuencia() As Integer
                    Dim Numero() As String
                End Structure

            End Structure

        End Structure

        ''' <summary>
        ''' Document-level tax summary: the two totals are scalars, and its Retencion4_0 keeps only
        ''' Impuesto and Importe, while the per-item retention also carries Base, TipoFactor and
        ''' TasaOCuota.
        ''' </summary>
        Public Structure Impuestos4_0
            Dim TotalImpuestosRetenidos As Double
            Dim TotalImpuestosTrasladados As Double
            Public Structure Retenciones4_0
                Structure Retencion4_0
                    Dim Secuencia() As Integer
                    Dim Impuesto() As String
                    Dim Importe() As Double
                End Structure
            End Structure
            Public Structure Traslados4_0
                Structure Traslado4_0
                    Dim Secuencia() As Integer
                    Dim Base() As Double
                    Dim Impuesto() As String
                    Dim TipoFactor() As String
                    Dim TasaOCuota() As String
                    Dim Importe() As Double
                End Structure
            End Structure
        End Structure

        Public Structure InformacionGlobal4_0
            Dim Periodicidad As String
            Dim Meses As String
            Dim Año As Integer
        End Structure

        ''' <summary>
        ''' One TipoDeRelacion covers every UUID in Relacionado4_0.UUID, so related documents with
        ''' different relation types need separate Relacionados4_0 values.
        ''' </summary>
        Public Structure Relacionados4_0
            Dim TipoDeRelacion As String
            Public Structure Relacionado4_0
                Dim UUID() As String
            End Structure
        End Structure
    End Structure

    ''' <summary>
    ''' RfcEmisor and Fecha are fields of this structure. The per-folio UUID, Motivo and
    ''' FolioSustitucion arrays live in the nested Folios4_0.Folio4_0 type and are indexed together.
    ''' </summary>
    Public Structure Cancelacion4_0
        Dim RfcEmisor As String
        Structure Folios4_0
            Structure Folio4_0
                Dim UUID() As String
                Dim Motivo() As String
                Dim FolioSustitucion() As String
            End Structure
        End Structure
        Dim Fecha As String
    End Structure


    ''' <summary>
    ''' Declares no fields of its own, only types. Pagos, Pago, Totales and the sibling Retenciones
    ''' each need their own variable.
    ''' </summary>
    Public Structure ComplementoRecepcionDePagos20
        Structure Pagos
            Public Version As String
            ''' <summary>
            ''' Each payment is one index across all these arrays, and all of them must be sized
            ''' alike before a row is written.
            ''' </summary>
            Public Structure Pago
                Dim Secuencia() As Integer
                Dim FechaPago() As String
                Dim FormaDePagoP() As String
                Dim MonedaP() As String
                Dim TipoCambioP() As Double
                Dim Monto() As Double
                Dim NumOperacion() As String
                Dim RfcEmisorCtaOrd() As String
                Dim NomBancoOrdExt() As String
                Dim CtaOrdenante() As String
                Dim RfcEmisorCtaBen() As String
                Dim CtaBeneficiario() As String
                Dim TipoCadPago() As String
                Dim CertPago() As String
                Dim CadPago() As String
                Dim SelloPago() As String

                ''' <summary>
                ''' Documents settled by payments, stored by column. Nothing in the type records
                ''' which Pago index a row belongs to, so any link must be carried through Secuencia
                ''' values.
                ''' </summary>
                Structure DoctoRelacionado
                    Dim Secuencia() As Integer
                    Dim IdDocumento() As String
                    Dim Serie() As String
                    Dim Folio() As String
                    Dim MonedaDR() As String
                    Dim EquivalenciaDR() As String
                    Dim NumParcialidad() As Integer
                    Dim ImpSaldAnt() As Double
                    Dim ImpPagado() As Double
                    Dim ImpSaldoInsoluto() As Double
                    Dim ObjetoImpDR() As String

                    Structure ImpuestosDR
                        Structure RetencionesDR
                            Structure RetencionDR
                                Dim Secuencia() As Integer
                                Dim BaseDR() As Double
                                Dim ImpuestoDR() As String
                                Dim TipoFactorDR() As String
                                Dim TasaOCuotaDR() As String
                                Dim ImporteDR() As Double
                                Dim ClaveImpuestoDR() As String
                                Dim PorcentajeDR() As Integer
                            End Structure
                        End Structure
                        Structure TrasladosDR
                            Structure TrasladoDR
                                Dim Secuencia() As Integer
                                Dim BaseDR() As Double
                                Dim ImpuestoDR() As String
                                Dim TipoFactorDR() As String
                                Dim TasaOCuotaDR() As String
                                Dim ImporteDR() As Double
                                Dim ClaveImpuestoDR() As String
                                Dim PorcentajeDR() As Integer
                            End Structure
                        End Structure
                    End Structure
                End Structure

                Structure ImpuestosP
                    Structure RetencionesP
                        ''' <summary>
                        ''' Payment-level retentions have no BaseP, TipoFactorP or TasaOCuotaP
                        ''' column, unlike TrasladoP, and their row key is named SecuenciaP.
                        ''' </summary>
                        Structure RetencionP
                            Dim SecuenciaP() As Integer
                            Dim ImpuestoP() As String
                            Dim ImporteP() As Double
                            Dim ClaveImpuestoP() As String
                            Dim PorcentajeP() As Integer
                        End Structure
                    End Structure
                    Structure TrasladosP
                        Structure TrasladoP
                            Dim SecuenciaP() As Integer
                            Dim BaseP() As Double
                            Dim ImpuestoP() As String
                            Dim TipoFactorP() As String
                            Dim TasaOCuotaP() As String
                            Dim ImporteP() As Double
                            Dim ClaveImpuestoP() As String
                            Dim PorcentajeP() As Integer
                        End Structure
                    End Structure
                End Structure
            End Structure
            ''' <summary>
            ''' Payment totals are Double scalars: a base and tax pair for each named VAT rate, plus
            ''' an exempt base with no tax amount. Unlike the arrays above, they need no allocation.
            ''' </summary>
            Structure Totales
                Public TotalRetencionesIVA As Double
                Public TotalRetencionesISR As Double
                Public TotalRetencionesIEPS As Double
                Public TotalTrasladosBaseIVA16 As Double
                Public TotalTrasladosImpuestoIVA16 As Double
                Public TotalTrasladosBaseIVA8 As Double
                Public TotalTrasladosImpuestoIVA8 As Double
                Public TotalTrasladosBaseIVA0 As Double
                Public TotalTrasladosImpuestoIVA0 As Double
                Public TotalTrasladosBaseIVAExento As Double
                Public MontoTotalPagos As Double
            End Structure
        End Structure

        ''' <summary>
        ''' Retention document types are nested in the payment-complement structure, so code names
        ''' them ComplementoRecepcionDePagos20.Retenciones and its sub-types.
        ''' </summary>
        Structure Retenciones
            Dim Version As String
            Dim FolioInt As String
            Dim Sello As String
            Dim NoCertificado As String
            Dim Certificado As String
            Dim FechaExp As String
            Dim LugarExpRetenc As String
            Dim CveRetenc As String
            Dim DescRetenc As String
            Structure CfdiRetenRelacionados
                Dim TipoRelacion As String
                Dim UUID As String
            End Structure
            Structure Emisor
                Dim RfcE As String
                Dim NomDenRazSocE As String
                Dim RegimenFiscalE As String
            End Structure
            ''' <summary>
            ''' NacionalidadR is the only field. Extranjero, Nacional, Periodo and Totales are
            ''' nested types, so a national receiver's RfcR lives in a separate Receptor.Nacional
            ''' variable.
            ''' </summary>
            Structure Receptor
                Dim NacionalidadR As String
                Structure Extranjero
                    Dim NumRegIdTribR As String
                    Dim NomDenRazSocR As String
                End Structure
                Structure Nacional
                    Dim RfcR As String
                    Dim NomDenRazSocR As String
                    Dim CurpR As String
                    Dim DomicilioFiscarR As String
                End Structure
                Structure Periodo
                    Dim MesIni As String
                    Dim MesFin As String
                    Dim Ejercicio As String
                End Structure
                ''' <summary>
                ''' A different type from Pagos.Totales. ImpRetenidos holds one withheld-tax entry
                ''' as scalars rather than arrays.
                ''' </summary>
                Structure Totales
                    Dim MontoTotOperacion As Double
                    Dim MontoTotGrav As Double
                    Dim MontoTotExent As Double
                    Dim MontoTotRet As Double
                    Dim UtilidadBimestral As Double
                    Dim ISRCorrespondiente As Double
                    Structure ImpRetenidos
                        Dim BaseRet As Double
                        Dim ImpuestoRet As Double
                        Dim MontoRet As Double
                        Dim TipoPagoRet As String
                    End Structure
                End Structure
            End Structure
        End Structure
    End Structure

End Module
