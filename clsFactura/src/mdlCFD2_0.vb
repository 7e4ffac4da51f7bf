''' <summary>
''' Groups plain value-type records for the data of a version 2.0 comprobante: header fields, issuer
''' and receiver, line items, customs data, taxes, and counters for complements and addenda. The
''' structures hold only fields and carry no validation; fields declared with Dim inside a Structure
''' are Public. The module has no access modifier, so these types are visible only inside this
''' assembly. Nested Structure blocks only declare types, so an Emisor2_0 value, for example,
''' carries rfc and nombre but no address fields.
''' </summary>
Module mdlCFD2_0
    ''' <summary>
    ''' Amounts are Double, while noAprobacion and anoAprobacion are Integer. fecha and hora are
    ''' separate strings, so a combined timestamp has to be built from both.
    ''' </summary>
    Public Structure Comprobante2_0
        Dim version As String
        Dim serie As String
        Dim folio As String
        Dim fecha As String
        Dim hora As String
        Dim sello As String
        Dim noAprobacion As Integer
        Dim anoAprobacion As Integer
        Dim formaDePago As String
        Dim noCertificado As String
        Dim certificado As String
        Dim condicionesDePago As String
        Dim subTotal As Double
        Dim descuento As Double
        Dim motivoDeDescuento As String
        Dim total As Double
        Dim metodoDePago As String
        Dim tipoDeComprobante As String
    End Structure
    Public Structure CuentaPredial2_0
        Dim numero As String
    End Structure
    Public Structure ComplejoGlobal2_0
        Dim cgCalle As String
        Dim cgNoExterior As String
        Dim cgNoInterior As String
        Dim cgColonia As String
        Dim cgLocalidad As String
        Dim cgReferencia As String
        Dim cgMunicipio As String
        Dim cgEstado As String
        Dim cgPais As String
        Dim cgCodigoPostal As String
    End Structure
    Public Structure Emisor2_0
        Dim rfc As String
        Dim nombre As String
        ''' <summary>
        ''' Declares a type only. Holding a fiscal address needs a separate
        ''' Emisor2_0.DomicilioFiscal2_0 variable, since Emisor2_0 has no field of this type.
        ''' </summary>
        Structure DomicilioFiscal2_0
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
        End Structure
        ''' <summary>
        ''' Its first field is spelled Calle, unlike calle in DomicilioFiscal2_0. Visual Basic
        ''' ignores the difference in code, but XML serialization uses each name as written.
        ''' </summary>
        Structure ExpedidoEn2_0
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
    End Structure
    Public Structure Receptor2_0
        Dim rfc As String
        Dim nombre As String
        ''' <summary>
        ''' Like the issuer's address, Domicilio2_0 is only a nested type, so a Receptor2_0 value
        ''' holds no address.
        ''' </summary>
        Structure Domicilio2_0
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
        End Structure
    End Structure
    ''' <summary>
    ''' This top-level Concepto2_0 uses Decimal for cantidad, while Conceptos2_0.Concepto2_0 uses
    ''' Double. They are distinct types and do not convert into each other.
    ''' </summary>
    Public Structure Concepto2_0
        Dim cantidad As Decimal
        Dim unidad As String
        Dim noIdentificacion As String
        Dim descripcion As String
        Dim valorUnitario As Double
        Dim importe As Double
    End Structure
    Public Structure Conceptos2_0
        ''' <summary>
        ''' secuencia is the only field a Conceptos2_0 value stores; the nested Concepto2_0 is a
        ''' type declaration, not a list.
        ''' </summary>
        Dim secuencia As Integer
        Structure Concepto2_0
            Dim cantidad As Double
            Dim unidad As String
            Dim noIdentificacion As String
            Dim descripcion As String
            Dim valorUnitario As Double
            Dim importe As Double
        End Structure
    End Structure
    Public Structure InformacionAduanera2_0
        Dim numero As String
        ''' <summary>
        ''' A Date, unlike the String fecha of Comprobante2_0; an unassigned value is Date.MinValue.
        ''' </summary>
        Dim fecha As Date
        Dim aduana As String
    End Structure
    ''' <summary>
    ''' Only the two totals are stored. Retencion2_0 and Traslado2_0 are nested types, so individual
    ''' taxes need their own variables.
    ''' </summary>
    Public Structure Impuestos2_0
        Dim totalImpuestosRetenidos As Double
        Dim totalImpuestosTrasladados As Double
        Structure Retencion2_0
            Dim impuesto As String
            Dim importe As Double
        End Structure
        Structure Traslado2_0
            Dim impuesto As String
            Dim tasa As Double
            Dim importe As Double
        End Structure
    End Structure
    ''' <summary>
    ''' Like Conceptos2_0, this and Addenda2_0 hold only an Integer counter, which starts at 0.
    ''' </summary>
    Public Structure ComplementoConcepto2_0
        Dim secuencia As Integer
    End Structure
    Public Structure Addenda2_0
        Dim aSecuencia As Integer
    End Structure
End Module
