''' <summary>
''' Defines in-memory records for a version-3.3 invoice and for a payment complement, in the same
''' pattern as the 3.2 module. Each nested Structure is a separate type that the caller declares on
''' its own through its qualified name. Repeating data use one array per attribute, sized by ReDim,
''' with Secuencia arrays numbering the entries. Compared with 3.2, line items gain product and unit
''' keys, per-item discounts and their own tax breakdown. The issuer regime becomes a single string,
''' the address types are gone, and related-document UUIDs get their own record.
''' </summary>
Module mdlCFDI3_3
    ''' <summary>
    ''' This field has no As clause, so it is typed Object, like the 3.2 version fields.
    ''' </summary>
    Public v33_Version = "3.3"
    Public cV33_Version = "1.1"
    ''' <summary>
    ''' This type has no fields of its own. Its data live in the nested types, reached through
    ''' ComplementoRecepcionDePagos.Pagos.Pago and below.
    ''' </summary>
    Structure ComplementoRecepcionDePagos
        Structure Pagos
            Dim Version As String
            ''' <summary>
            ''' There is one array per payment attribute. Index i across all sixteen arrays
            ''' describes payment i only while the caller resizes them together. ReDim Monto(0)
            ''' gives room for exactly one payment.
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
                    Dim TipoCambioDR() As Double
                    Dim MetodoDePagoDR() As String
                    Dim NumParcialidad() As Integer
                    Dim ImpSaldAnt() As Double
                    Dim ImpPagado() As Double
                    Dim ImpSaldoInsoluto() As Double
                End Structure
            End Structure
        End Structure
    End Structure
    Structure Comprobante3_3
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
        Dim MetodoPago As String
        Dim LugarExpedicion As String
        Dim Confirmacion As String
        Structure Addenda3_3
            Dim Addenda() As String
        End Structure
        ''' <summary>
        ''' The QR code is stored as raw bytes instead of the PictureBox used in 3.2, so this record
        ''' needs no Windows Forms type. Copies of the structure share the same byte array.
        ''' </summary>
        Structure Complementos3_3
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
        Structure Conceptos3_3
            ''' <summary>
            ''' ReDim Cantidad(n) gives n + 1 slots. Descuento here is per item and separate from
            ''' the header Descuento, and no code here ties the two together.
            ''' </summary>
            Structure Concepto3_3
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
                Structure ComplementoConcepto3_3
                    Dim Secuencia() As Integer
                    Dim ComplementoConcepto() As String
                End Structure
                Structure CuentaPredial3_3
                    Dim Secuencia() As Integer
                    Dim Numero() As String
                End Structure
                ''' <summary>
                ''' This per-item tax type is distinct from Comprobante3_3.Impuestos3_3 despite the
                ''' same name. It adds Base, TipoFactor, ClaveImpuesto and Porcentaje, so code must
                ''' qualify it as Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.
                ''' </summary>
                Structure Impuestos3_3
                    Structure Retenciones3_3
                        Structure Retencion3_3
                            Dim Secuencia() As Integer
                            Dim Base() As Double
                            Dim impuesto() As String
                            Dim TipoFactor() As String
                            ''' <summary>
                            ''' TasaOCuota is Double here but String in the 4.0 records, so values
                            ''' moved between versions need conversion and formatting.
                            ''' </summary>
                            Dim TasaOCuota() As Double
                            Dim importe() As Double
                            Dim ClaveImpuesto() As String
                            ''' <summary>
                            ''' Porcentaje is Integer. A Double assigned to it is rounded with
                            ''' banker's rounding, so 2.5 becomes 2 and 3.5 becomes 4.
                            ''' </summary>
                            Dim Porcentaje() As Integer
                        End Structure
                    End Structure
                    Structure Traslados3_3
                        Structure Traslado3_3
                            Dim Secuencia() As Integer
                            Dim Base() As Double
                            Dim impuesto() As String
                            Dim TipoFactor() As String
                            Dim TasaOCuota() As Double
                            Dim importe() As Double
                            Dim ClaveImpuesto() As String
                            Dim Porcentaje() As Integer
                        End Structure
                    End Structure
                End Structure
                Structure InformacionAduanera3_3
                    Dim Secuencia() As Integer
                    Dim NumeroPedimento() As String
                End Structure
                Structure Parte3_3
                    Dim Secuencia() As Integer
                    Dim ClaveProdServ() As String
                    Dim NoIdentificacion() As String
                    Dim Cantidad() As Double
                    Dim Unidad() As String
                    Dim Descripcion() As String
                    Dim ValorUnitario() As Double
                    Dim Importe() As Double
                    Structure InformacionAduanera3_3
                        Dim Secuencia() As Integer
                        Dim NumeroPedimento() As String
                    End Structure
                End Structure
            End Structure
        End Structure
        Structure Emisor3_3
            Dim Numero As Integer
            Dim Rfc As String
            Dim Nombre As String
            Dim RegimenFiscal As String
        End Structure
        ''' <summary>
        ''' At invoice level, retained entries keep only Impuesto and Importe, while transferred
        ''' entries add TipoFactor and TasaOCuota. The two totals are stored values, not computed
        ''' from these arrays.
        ''' </summary>
        Structure Impuestos3_3
            Dim TotalImpuestosRetenidos As Double
            Dim TotalImpuestosTrasladados As Double
            Structure Retenciones3_3
                Structure Retencion3_3
                    Dim Secuencia() As Integer
                    Dim Impuesto() As String
                    Dim Importe() As Double
                End Structure
            End Structure
            Structure Traslados3_3
                Structure Traslado3_3
                    Dim Secuencia() As Integer
                    Dim Impuesto() As String
                    Dim TipoFactor() As String
                    Dim TasaOCuota() As Double
                    Dim Importe() As Double
                End Structure
            End Structure
        End Structure
        Structure Receptor3_3
            Dim Numero As Integer
            Dim Rfc As String
            Dim Nombre As String
            Dim ResidenciaFiscal As String
            Dim NumRegIdTrib As String
            Dim UsoCFDI As String
        End Structure
        ''' <summary>
        ''' TipoDeRelacion is a single string, while the UUIDs sit in the nested array, so every
        ''' related UUID in one value shares the same relation type.
        ''' </summary>
        Structure Relacionados3_3
            Dim TipoDeRelacion As String
            Structure Relacionado3_3
                Dim UUID() As String
            End Structure
        End Structure
    End Structure
End Module
