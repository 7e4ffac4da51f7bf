''' <summary>
''' Defines in-memory records for version-4.0 documents: an invoice, a standalone stamp record, a
''' cancellation request, and a payment complement that also nests a withholding record. As in the
''' older modules, each nested Structure is a separate type declared through its qualified name.
''' Repeating data are one array per attribute and stay Nothing until ReDim sizes them. Tax rates
''' (TasaOCuota and its DR and P variants) are strings throughout, unlike the Double used in 3.3.
''' The invoice gains Exportacion, ACuentaTerceros4_0 and InformacionGlobal4_0, and its stamp data
''' move out to TimbreFiscalDigital4_0.
''' </summary>
Module mdlCFDI4_0
    ''' <summary>
    ''' This field has no As clause, so it is typed Object, like the version fields of the older
    ''' modules.
    ''' </summary>
    Public v40_Version = "4.0"
    Public cV40_Version = "2.0"

    ''' <summary>
    ''' RfcEmisor and Fecha are scalars, while the folios sit in the nested arrays, so every folio
    ''' listed in one value shares the same issuer and date.
    ''' </summary>
    Structure Cancelacion4_0
        Dim RfcEmisor As String
        Dim Fecha As String
        Structure Folios4_0
            ''' <summary>
            ''' These three arrays are parallel. ReDim UUID(1) gives two slots, and Motivo and
            ''' FolioSustitucion need the same size so that index 1 pairs the second UUID with
            ''' Motivo(1) and FolioSustitucion(1).
            ''' </summary>
            Structure Folio4_0
                Dim UUID() As String
                Dim Motivo() As String
                Dim FolioSustitucion() As String
            End Structure
        End Structure
    End Structure

    Structure ComplementoRecepcionDePagos20
        Structure Pagos
            Dim Version As String
            ''' <summary>
            ''' This type has the same sixteen per-payment arrays as the 3.3 complement. The 4.0
            ''' additions sit in the nested DoctoRelacionado, ImpuestosP and Totales types.
            ''' </summary>
            Structure Pago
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
                Structure DoctoRelacionado
                    Dim Secuencia() As Integer
                    Dim IdDocumento() As String
                    Dim Serie() As String
                    Dim Folio() As String
                    Dim MonedaDR() As String
                    ''' <summary>
                    ''' Compared with the 3.3 DoctoRelacionado, EquivalenciaDR appears where
                    ''' TipoCambioDR was and MetodoDePagoDR is absent. ObjetoImpDR and the
                    ''' ImpuestosDR types are new.
                    ''' </summary>
                    Dim EquivalenciaDR() As Double
                    Dim NumParcialidad() As Integer
                    Dim ImpSaldAnt() As Double
                    Dim ImpPagado() As Double
                    Dim ImpSaldoInsoluto() As Double
                    Dim ObjetoImpDR() As String
                    ''' <summary>
                    ''' The RetencionDR and TrasladoDR arrays are separate from the document arrays
                    ''' above. Their Secuencia values are the only place a tax entry can be matched
                    ''' to a document, and nothing enforces that match.
                    ''' </summary>
                    Structure ImpuestosDR
                        Structure RetencionesDR
                            Structure RetencionDR
                                Dim Secuencia() As Integer
                                Dim BaseDR() As Double
                                Dim ImpuestoDR() As String
                                Dim TipoFactorDR() As String
                                ''' <summary>
                                ''' TasaOCuotaDR is a String while BaseDR and ImporteDR are Doubles,
                                ''' so a rate must be parsed before any arithmetic. For example,
                                ''' Val("0.160000") gives 0.16.
                                ''' </summary>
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
                ''' <summary>
                ''' Payment-level taxes split the same way as invoice taxes: RetencionP has no base
                ''' or factor, while TrasladoP carries BaseP and TipoFactorP.
                ''' </summary>
                Structure ImpuestosP
                    Structure RetencionesP
                        Structure RetencionP
                            ''' <summary>
                            ''' The sequence array here is named SecuenciaP, not Secuencia as in the
                            ''' other tax records, so loops copied from those records must use this
                            ''' name.
                            ''' </summary>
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
            ''' These totals are plain Doubles, and nothing here sums the payment or ImpuestosP
            ''' arrays into them, so each field holds what the caller stored, or 0 if never set.
            ''' Transferred amounts are split into base and tax pairs per rate bucket named 16, 8
            ''' and 0, and the exempt case has only a base field.
            ''' </summary>
            Structure Totales
                Dim TotalRetencionesIVA As Double
                Dim TotalRetencionesISR As Double
                Dim TotalRetencionesIEPS As Double
                Dim TotalTrasladosBaseIVA16 As Double
                Dim TotalTrasladosImpuestoIVA16 As Double
                Dim TotalTrasladosBaseIVA8 As Double
                Dim TotalTrasladosImpuestoIVA8 As Double
                Dim TotalTrasladosBaseIVA0 As Double
                Dim TotalTrasladosImpuestoIVA0 As Double
                Dim TotalTrasladosBaseIVAExento As Double
                ''' <summary>
                ''' This field is stored apart from the Pago Monto array, so it equals their sum
                ''' only if the caller computes it. For example, payments of 100 and 250 need 350
                ''' written here.
                ''' </summary>
                Dim MontoTotalPagos As Double

            End Structure
        End Structure
        ''' <summary>
        ''' This record is nested directly in ComplementoRecepcionDePagos20, so its full name is
        ''' ComplementoRecepcionDePagos20.Retenciones, yet it shares no fields with Pagos.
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

            ''' <summary>
            ''' TipoRelacion and UUID are scalars, so one value of this type relates to a single
            ''' document, unlike the UUID arrays of the invoice relation records.
            ''' </summary>
            Structure CfdiRetenRelacionados
                Dim TipoRelacion As String
                Dim UUID As String
            End Structure
            Structure Emisor
                Dim RfcE As String
                Dim NomDenRazSocE As String
                Dim RegimenFiscalE As String
            End Structure
            Structure Receptor
                ''' <summary>
                ''' NacionalidadR sits beside both the Extranjero and Nacional types. Nothing in the
                ''' structure forces only one of them to be filled.
                ''' </summary>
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
                ''' This Totales is distinct from the Pagos Totales above. Its full name is
                ''' ComplementoRecepcionDePagos20.Retenciones.Receptor.Totales.
                ''' </summary>
                Structure Totales
                    Dim MontoTotOperacion As Double
                    Dim MontoTotGrav As Double
                    Dim MontoTotExent As Double
                    Dim MontoTotRet As Double
                    Dim UtilidadBimestral As Double
                    Dim ISRCorrespondiente As Double
                    ''' <summary>
                    ''' The fields here are scalars, not arrays, so one value holds a single
                    ''' retained tax, and several taxes need several values. ImpuestoRet is a Double
                    ''' here, although impuesto fields in the other tax records are strings.
                    ''' </summary>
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

    ''' <summary>
    ''' Compared with 3.3, the header adds Exportacion and no longer nests a stamp type; stamp data
    ''' go in the module-level TimbreFiscalDigital4_0.
    ''' </summary>
    Structure Comprobante4_0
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
        Structure Addenda4_0
            Dim Addenda() As String
        End Structure
        Structure Conceptos4_0
            Structure Concepto4_0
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
                ''' The Secuencia array and the four string arrays here must be resized together.
                ''' ReDim with an upper bound of 0 gives one entry.
                ''' </summary>
                Structure ACuentaTerceros4_0
                    Dim Secuencia() As Integer
                    Dim RfcACuentaTerceros() As String
                    Dim NombreACuentaTerceros() As String
                    Dim RegimenFiscalACuentaTerceros() As String
                    Dim DomicilioFiscalACuentaTerceros() As String
                End Structure
                Structure ComplementoConcepto4_0
                    Dim Secuencia() As Integer
                    Dim ComplementoConcepto() As String
                End Structure
                Structure CuentaPredial4_0
                    Dim Secuencia() As Integer
                    Dim Numero() As String
                End Structure
                Structure Impuestos4_0
                    Structure Retenciones4_0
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
                    Structure Traslados4_0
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
                End Structure
                Structure InformacionAduanera4_0
                    Dim Secuencia() As Integer
                    Dim NumeroPedimento() As String
                End Structure
                Structure Parte4_0
                    Dim Secuencia() As Integer
                    Dim ClaveProdServ() As String
                    Dim NoIdentificacion() As String
                    Dim Cantidad() As Double
                    Dim Unidad() As String
                    Dim Descripcion() As String
                    Dim ValorUnitario() As Double
                    Dim Importe() As Double
                    Structure InformacionAduanera4_0
                        Dim Secuencia() As Integer
                        Dim NumeroPedimento() As String
                    End Structure
                End Structure
            End Structure
        End Structure
        Structure Emisor4_0
            Dim Numero As Integer
            Dim Rfc As String
            Dim Nombre As String
            Dim RegimenFiscal As String
            Dim FacAtrAdquiriente As String
        End Structure
        ''' <summary>
        ''' At invoice level, transferred entries now carry Base, while retained entries still keep
        ''' only Impuesto and Importe. The totals above are stored values, not sums of these arrays.
        ''' </summary>
        Structure Impuestos4_0
            Dim TotalImpuestosRetenidos As Double
            Dim TotalImpuestosTrasladados As Double
            Structure Retenciones4_0
                Structure Retencion4_0
                    Dim Secuencia() As Integer
                    Dim Impuesto() As String
                    Dim Importe() As Double
                End Structure
            End Structure
            Structure Traslados4_0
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

        ''' <summary>
        ''' Año is Integer, while Periodicidad and Meses are strings, so a year that was never set
        ''' reads as 0.
        ''' </summary>
        Structure InformacionGlobal4_0
            Dim Periodicidad As String
            Dim Meses As String
            Dim Año As Integer
        End Structure

        ''' <summary>
        ''' Compared with 3.3, this record adds DomicilioFiscalReceptor and RegimenFiscalReceptor.
        ''' Numero is Integer and defaults to 0.
        ''' </summary>
        Structure Receptor4_0
            Dim Numero As Integer
            Dim Rfc As String
            Dim Nombre As String
            Dim DomicilioFiscalReceptor As String
            Dim ResidenciaFiscal As String
            Dim NumRegIdTrib As String
            Dim RegimenFiscalReceptor As String
            Dim UsoCFDI As String
        End Structure
        Structure Relacionados4_0
            Dim TipoDeRelacion As String
            Structure Relacionado4_0
                Dim UUID() As String
            End Structure
        End Structure
    End Structure

    ''' <summary>
    ''' This type is declared at module level rather than inside Comprobante4_0, so it is used on
    ''' its own as TimbreFiscalDigital4_0. Copies of it share the CodigoQR byte array.
    ''' </summary>
    Structure TimbreFiscalDigital4_0
        Dim Version As String
        Dim UUID As String
        Dim FechaTimbrado As String
        Dim RfcProvCertif As String
        Dim Leyenda As String
        Dim SelloCFD As String
        Dim NoCertificadoSAT As String
        Dim SelloSAT As String
        Dim CodigoQR() As Byte
        Dim CadenaOriginal As String
    End Structure
End Module
