' Saves and re-saves the parts of CFDI electronic invoices and credit notes in SQL Server through
' stored procedures: the header, issuer and receiver, line items and their parts, taxes, related
' UUIDs, customs and property data, the stamp complement, addenda and the XML and PDF files. Every
' method follows one pattern: it copies the database and server names into the shared BaseDeDatos
' and Server values, has PrepararConexion and PrepararComandoPA build a connection and a
' stored-procedure command, adds typed parameters, opens the connection with AbrirConexion and
' executes. Most values pass through oProcGenerales.ValidaNulosCampoA (text) or ValidaNulosCampoN
' (numbers) first. Rows are keyed either by a credit-note number or by Almacen, Caja, Operacion
' and Consecutivo, with a Secuencia for child rows. All methods but the two PDF/XML ones return
' the open reader, so the caller owns the connection until it closes that reader.
Imports System.Data.SqlClient
''' <summary>
''' Holds no fields of its own; each call builds, opens and hands off its own connection and
''' command, so calls do not depend on one another inside this class.
''' </summary>
Public Class clsMantNDC40
    ''' <summary>
    ''' Runs sp_GrabarDatosComprobanteNDC40 for one credit note, identified only by its number, and
    ''' returns the stored procedure's reader. The reader was opened with CloseConnection, so the
    ''' caller must close or dispose it to release the connection.
    ''' </summary>
    Public Function GrabarDatosComprobanteNDC40(ByVal BdD As String, ByVal Srvr As String, NotaDeCredito As Integer) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        ' Both variables are reset to Nothing, so the method depends on PrepararConexion and
        ' PrepararComandoPA assigning them; if oCmd were still Nothing, the parameter line would
        ' fail.
        oCnx = Nothing
        oCmd = Nothing

        ' BaseDeDatos and Server must be set before PrepararConexion runs, because they are the
        ' only route by which the BdD and Srvr arguments reach the connection it builds.
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosComprobanteNDC40")
        oCmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito

        ' The connection is opened only after every parameter is added, so a failure while
        ' building parameters never leaves an open connection behind.
        AbrirConexion(oCnx)

        ' CommandBehavior.CloseConnection ties the connection's life to the returned reader:
        ' closing the reader closes the connection, and a reader that is never closed keeps the
        ' connection open.
        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves one line item of a credit note, keyed by NotaDeCredito plus Secuencia, through
    ''' sp_GrabarDatosConceptoNDC40. Text fields go through ValidaNulosCampoA and amounts through
    ''' ValidaNulosCampoN before binding. The caller must close the returned reader.
    ''' </summary>
    Public Function GrabarDatosConceptoNDC40(ByVal BdD As String, ByVal Srvr As String, NotaDeCredito As Integer, Secuencia As Integer, _
                                             ClaveProdServ As Object, NoIdentificacion As Object, Cantidad As Decimal, ClaveUnidad As Object, _
                                             Unidad As Object, Descripcion As Object, ValorUnitario As Decimal, Importe As Decimal, _
                                             Descuento As Decimal, ObjetoImp As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosConceptoNDC40")
        oCmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' The second argument of ValidaNulosCampoA differs by field (False here, True for
        ' NoIdentificacion and most others), so keep each field's flag when moving or copying a
        ' line. The declared size of 8 caps what is sent, so a longer key reaches the procedure
        ' cut to its first 8 characters.
        oCmd.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(ClaveProdServ, False)
        oCmd.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(NoIdentificacion, True)
        ' The Decimal quantity is bound as Float, a double-precision type, so it reaches SQL
        ' Server as binary floating point rather than as an exact decimal.
        oCmd.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Cantidad, False)
        oCmd.Parameters.Add("@ClaveUnidad", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(ClaveUnidad, True)
        oCmd.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Unidad, True)
        ' Descripcion is capped at 1000 characters here, while the part-level procedures allow
        ' 4000 and RegrabarDatosConceptos40 allows 500.
        oCmd.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        oCmd.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(ValorUnitario, False)
        oCmd.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        oCmd.Parameters.Add("@Descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Descuento, False)
        oCmd.Parameters.Add("@ObjetoImp", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(ObjetoImp, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves the global-information block of a credit note (periodicity, months, year) through
    ''' sp_GrabarInformacionGlobalNDC40. No return type is declared, so callers receive the reader
    ''' typed as Object and must cast it to SqlDataReader to read and close it.
    ''' </summary>
    Public Function GrabarInformacionGlobalNDC40(ByVal BdD As String, ByVal Srvr As String, NotaDeCredito As Integer,
                                                 Periodicidad As String, Meses As String, Año As String)
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarInformacionGlobalNDC40")
        oCmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        ' The strings are boxed with CObj so ValidaNulosCampoA receives them as Object.
        ' Periodicidad uses the False flag, while Meses and Año use True.
        oCmd.Parameters.Add("@Periodicidad", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(CObj(Periodicidad), False)
        oCmd.Parameters.Add("@Meses", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(CObj(Meses), True)
        oCmd.Parameters.Add("@Año", SqlDbType.NVarChar, 4).Value = oProcGenerales.ValidaNulosCampoA(CObj(Año), True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores one related-document UUID for a credit note, keyed by NotaDeCredito and Secuencia,
    ''' together with its relation type, through sp_GrabarUUIDRelacionadosNDC40. Like the
    ''' global-information method it declares no return type, so the reader comes back as Object.
    ''' </summary>
    Public Function GrabarUUIDRelacionadosNDC40(ByVal BdD As String, ByVal Srvr As String, NotaDeCredito As Integer, Secuencia As Integer,
                                           TipoDeRelacion As String, UUID As String)
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarUUIDRelacionadosNDC40")
        oCmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oCmd.Parameters.Add("@TipoDeRelacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(CObj(TipoDeRelacion), False)
        ' UUID is declared as 50 characters here, but as 36 in the stamp-complement methods.
        oCmd.Parameters.Add("@UUID", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(CObj(UUID), True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves one retained or transferred tax line for a credit note, keyed by NotaDeCredito and
    ''' Secuencia, through sp_GrabarDatosImpuestosNDCRT40. It mirrors GrabarDatosImpuestosRT40
    ''' except for the key, so changes to one usually belong in both.
    ''' </summary>
    Public Function GrabarDatosImpuestosNDCRT40(ByVal BdD As String, ByVal Srvr As String, NotaDeCredito As Integer, Secuencia As Integer,
                                                Base As Decimal, TipoDeImpuesto As String,
                                                impuesto As Object, TipoFactor As Object, tasa As Decimal, importe As Decimal, ClaveImpuesto As Object,
                                                Porcentaje As Integer) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosImpuestosNDCRT40")
        oCmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oCmd.Parameters.Add("@Base", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Base, False)
        ' TipoDeImpuesto, TipoFactor and ClaveImpuesto are bound directly, without
        ' ValidaNulosCampoA. A SqlParameter whose Value is Nothing is treated as not supplied, so
        ' callers must pass DBNull.Value when they mean SQL NULL.
        oCmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        oCmd.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        oCmd.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = TipoFactor
        oCmd.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        oCmd.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, False)
        oCmd.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        ' Porcentaje is an Integer that is boxed and passed through ValidaNulosCampoN, then bound
        ' to an Int parameter.
        oCmd.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(CObj(Porcentaje), False)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores the fiscal stamp complement (UUID, stamp date, provider RFC, seals, certificate
    ''' number, QR image and original string) for a document keyed by Almacen, Caja, Operacion and
    ''' Consecutivo, through sp_GrabarDatosComplementoTFD40. Every text field uses the False flag of
    ''' ValidaNulosCampoA.
    ''' </summary>
    Public Function GrabarDatosComplementoTFD40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, _
                                     ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                     Version As String, UUID As String, FechaTimbrado As String, RfcProvCertif As String,
                                     Leyenda As String, SelloCFD As Object, NoCertificadoSAT As Object, SelloSAT As Object,
                                     CodigoQR As Object, CadenaOriginal As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosComplementoTFD40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Operacion is a Long and is bound as BigInt; the other key parts are Int. The same four
        ' keys recur in every method that does not use a credit-note number.
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        oCmd.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        ' FechaTimbrado travels as text capped at 19 characters, not as a date type, so the
        ' procedure receives exactly the string the caller formatted.
        oCmd.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        oCmd.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        oCmd.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        ' No size is given for the seal and original-string parameters, so ADO.NET infers each
        ' size from the value and long content is sent whole.
        oCmd.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        oCmd.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        oCmd.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        ' CodigoQR goes straight into an Image (binary) parameter without ValidaNulosCampoA, so
        ' the caller must supply a byte array or DBNull.Value.
        oCmd.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        oCmd.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves the third-party (a cuenta de terceros) RFC, name, tax regime and postal code for one
    ''' line item, keyed by the document keys plus Secuencia, through sp_GrabarDatosACTXConcepto40.
    ''' All four values use the True flag of ValidaNulosCampoA.
    ''' </summary>
    Public Function GrabarDatosACuentaTerceros40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, _
                         ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, _
                         RfcACuentaTerceros As Object, NombreACuentaTerceros As Object, _
                         RegimenFiscalACuentaTerceros As Object, DomicilioFiscalACuentaTerceros As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosACTXConcepto40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oCmd.Parameters.Add("@RfcACuentaTerceros", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcACuentaTerceros, True)
        oCmd.Parameters.Add("@NombreACuentaTerceros", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(NombreACuentaTerceros, True)
        oCmd.Parameters.Add("@RegimenFiscalACuentaTerceros", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(RegimenFiscalACuentaTerceros, True)
        ' The fiscal address is capped at 5 characters, the same width used for the receiver's
        ' postal code in RegrabarDatosReceptorNDC40.
        oCmd.Parameters.Add("@DomicilioFiscalACuentaTerceros", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(DomicilioFiscalACuentaTerceros, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves one customs-document number for a line item, keyed by the document keys plus
    ''' Secuencia, through sp_GrabarDatosIAXConcepto40.
    ''' </summary>
    Public Function GrabarDatosInformacionAduanera40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, _
                                 ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, _
                                 IANumeroDePedimento As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosIAXConcepto40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' The value is sent under the name @IANumero, not @IANumeroDePedimento, so a rename on
        ' either side must keep the names matched.
        oCmd.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumeroDePedimento, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves the property-account (cuenta predial) number of one line item, keyed by the document
    ''' keys plus Secuencia, through sp_GrabarDatosCPXConcepto40, capped at 150 characters.
    ''' </summary>
    Public Function GrabarDatosCuentaPredial40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, _
                                 ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, _
                                 CuentaPredial As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosCPXConcepto40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oCmd.Parameters.Add("@CuentaPredial", SqlDbType.NVarChar, 150).Value = oProcGenerales.ValidaNulosCampoA(CuentaPredial, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves one part (sub-item) of a line item through sp_GrabarDatosParte40, keyed by the
    ''' document keys plus Secuencia. Its fields match GrabarDatosConceptoNDC40 minus ClaveUnidad,
    ''' Descuento and ObjetoImp, and its description allows 4000 characters.
    ''' </summary>
    Public Function GrabarDatosParte40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, _
                                        ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, _
                                        PCantidad As Decimal, PClaveProdServ As Object, PUnidad As Object, PNoIdentificacion As Object, _
                                        PDescripcion As Object, PValorUnitario As Decimal, PImporte As Decimal) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosParte40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' As with line items, ClaveProdServ is the one text field here passed with False; the
        ' others use True.
        oCmd.Parameters.Add("@ClaveProdServ", SqlDbType.NVarChar, 8).Value = oProcGenerales.ValidaNulosCampoA(PClaveProdServ, False)
        oCmd.Parameters.Add("@NoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        oCmd.Parameters.Add("@Cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        oCmd.Parameters.Add("@Unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        oCmd.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        oCmd.Parameters.Add("@ValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        oCmd.Parameters.Add("@Importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function GrabarDatosIAPorParte40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, _
                                    ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, _
                                     PIANumeroDePedimento As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosIAXParte40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oCmd.Parameters.Add("@NumeroDePedimento", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PIANumeroDePedimento, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves one tax line for a document keyed by Almacen, Caja, Operacion, Consecutivo and
    ''' Secuencia through sp_GrabarDatosImpuestosRT40. The parameters and their null handling match
    ''' GrabarDatosImpuestosNDCRT40 one for one.
    ''' </summary>
    Public Function GrabarDatosImpuestosRT40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, _
                                         ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, ByVal Secuencia As Integer, _
                                                Base As Decimal, TipoDeImpuesto As String,
                                                impuesto As Object, TipoFactor As Object, tasa As Decimal, importe As Decimal, ClaveImpuesto As Object,
                                                Porcentaje As Integer) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosImpuestosRT40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oCmd.Parameters.Add("@Base", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Base, False)
        ' As in the credit-note variant, TipoDeImpuesto, TipoFactor and ClaveImpuesto skip
        ' ValidaNulosCampoA, so Nothing here means "not supplied" to ADO.NET rather than NULL.
        oCmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        oCmd.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        oCmd.Parameters.Add("@TipoFactor", SqlDbType.NVarChar, 10).Value = TipoFactor
        oCmd.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        oCmd.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, False)
        oCmd.Parameters.Add("@ClaveImpuesto", SqlDbType.NVarChar, 3).Value = ClaveImpuesto
        oCmd.Parameters.Add("@Porcentaje", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(CObj(Porcentaje), False)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Saves an addenda text of up to 4000 characters for a document through
    ''' sp_GrabarDatosAdenda40, with the True flag of ValidaNulosCampoA.
    ''' </summary>
    Public Function GrabarDatosAdenda40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, _
                                ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                Adenda As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosAdenda40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores the document's XML as binary data through sp_GrabarDatosXML40, keyed by the four
    ''' document keys.
    ''' </summary>
    Public Function GrabarDatosXML40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, _
                                ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer,
                                XML As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarDatosXML40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        ' XML is bound as-is to an Image parameter; the caller must pass a byte array, or
        ' DBNull.Value for NULL, since Nothing leaves the parameter unsupplied.
        oCmd.Parameters.Add("@XML", SqlDbType.Image).Value = XML

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores the PDF, the XML and the cancellation XML of a document, each with a file name,
    ''' through sp_GrabarFacturaPDF_XML_XMLC. Unlike the other methods it reads the reply itself and
    ''' returns True only when the first row's Resultado equals "OK"; otherwise it returns False,
    ''' and MsgError receives the procedure's error code when a row came back.
    ''' </summary>
    Public Function GrabarPDFyXML40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, _
                                    ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer, _
                                    ByVal NombrePDF As String, ByVal FacturaPDF As Byte(), _
                                    ByVal NombreXML As String, ByVal FacturaXML As Byte(), _
                                    ByVal NombreXMLC As String, ByVal XMLCancelacion As Byte(), _
                                    ByRef MsgError As String) As Boolean
        Dim dr As SqlDataReader = Nothing
        Dim blnResultado As Boolean = False
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarFacturaPDF_XML_XMLC")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        ' IIf turns a missing array into DBNull.Value so the Image parameter is sent as SQL NULL.
        ' For example, FacturaPDF = Nothing sends NULL, while an empty array is not Nothing and is
        ' sent as a zero-length value.
        oCmd.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)
        oCmd.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        oCmd.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)

        oCmd.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        oCmd.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)

        AbrirConexion(oCnx)

        ' Executed without CloseConnection because this method closes both the reader and the
        ' connection itself below.
        dr = oCmd.ExecuteReader()
        ' With no rows, blnResultado keeps its initial False and MsgError is left as the caller
        ' passed it, so callers cannot tell "no reply" from "failed" by MsgError alone.
        If dr.HasRows Then
            dr.Read()
            ' The column value is compared with "OK" through late binding. Any other text, such as
            ' "ERROR", takes the Else branch and reads the error-code column.
            If dr("Resultado") = "OK" Then
                blnResultado = True
            Else
                blnResultado = False
                ' The column name "Codigo de error" contains spaces and must match the procedure's
                ' result exactly.
                MsgError = CStr(dr("Codigo de error"))
            End If
        End If
        ' The reader is closed before the connection, on the success and failure paths alike.
        dr.Close()
        oCnx.Close()

        Return blnResultado
    End Function

    ''' <summary>
    ''' Same flow as GrabarPDFyXML40, but the files belong to a payment on credit, keyed by Credito
    ''' and NumeroDeAbono, and go through sp_GrabarFacturaPDF_XML_XMLC_PPD. It returns True only for
    ''' a first row whose Resultado is "OK", and sets MsgError only when a non-OK row is returned.
    ''' </summary>
    Public Function GrabarPDFyXML40PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer,
                                       ByVal NumeroDeAbono As Integer, ByVal NombrePDF As String, ByVal FacturaPDF As Byte(),
                                       ByVal NombreXML As String, ByVal FacturaXML As Byte(),
                                       ByVal NombreXMLC As String, ByVal XMLCancelacion As Byte(),
                                       ByRef MsgError As String) As Boolean
        Dim dr As SqlDataReader = Nothing
        Dim blnResultado As Boolean = False
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_GrabarFacturaPDF_XML_XMLC_PPD")
        oCmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
        oCmd.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
        oCmd.Parameters.Add("@NombrePDF", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombrePDF, True)
        oCmd.Parameters.Add("@FacturaPDF", SqlDbType.Image).Value = IIf(IsNothing(FacturaPDF), DBNull.Value, FacturaPDF)
        oCmd.Parameters.Add("@NombreXML", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXML, True)
        oCmd.Parameters.Add("@FacturaXML", SqlDbType.Image).Value = IIf(IsNothing(FacturaXML), DBNull.Value, FacturaXML)

        oCmd.Parameters.Add("@NombreXMLC", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreXMLC, True)
        oCmd.Parameters.Add("@XMLCancelacion", SqlDbType.Image).Value = IIf(IsNothing(XMLCancelacion), DBNull.Value, XMLCancelacion)

        AbrirConexion(oCnx)

        ' Opened without CloseConnection; the dr.Close and oCnx.Close calls below release it, in
        ' that order.
        dr = oCmd.ExecuteReader()
        If dr.HasRows Then
            dr.Read()
            If dr("Resultado") = "OK" Then
                blnResultado = True
            Else
                blnResultado = False
                MsgError = CStr(dr("Codigo de error"))
            End If
        End If
        dr.Close()
        oCnx.Close()

        Return blnResultado
    End Function

    ''' <summary>
    ''' Rewrites the header of an existing credit note through sp_RegrabarDatosComprobanteNDC40:
    ''' version, series and folio, date, seal and certificate, payment terms, amounts, currency,
    ''' type, export key, place of issue and tax totals. Every text field uses the True flag; every
    ''' amount uses False.
    ''' </summary>
    Public Function RegrabarDatosComprobanteNDC40(ByVal BdD As String, ByVal Srvr As String, NotaDeCredito As Integer, version As Object, serie As Object,
                                               folio As Object, fecha As Object, sello As Object, formaDePago As Object, noCertificado As Object,
                                               Certificado As Object, condicionesDePago As Object, subtotal As Decimal, descuento As Decimal,
                                               TipoCambio As Object, Moneda As Object, total As Decimal, ImporteEnLetra As Object, tipoDeComprobante As Object,
                                               Exportacion As Object, metodoDePago As Object, lugarExpedicion As Object,
                                               Confirmacion As Object, TotalDeImpuestosRetenidos As Decimal, TotalDeImpuestosTrasladados As Decimal) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosComprobanteNDC40")
        oCmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        oCmd.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(version, True)
        oCmd.Parameters.Add("@serie", SqlDbType.NVarChar, 25).Value = oProcGenerales.ValidaNulosCampoA(serie, True)
        ' Folio arrives as Object and is bound as BigInt after ValidaNulosCampoN, so it must hold
        ' something convertible to a 64-bit integer.
        oCmd.Parameters.Add("@folio", SqlDbType.BigInt).Value = oProcGenerales.ValidaNulosCampoN(folio, False)
        oCmd.Parameters.Add("@fecha", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(fecha, True)
        oCmd.Parameters.Add("@sello", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(sello, True)
        oCmd.Parameters.Add("@formaDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(formaDePago, True)
        oCmd.Parameters.Add("@noCertificado", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(noCertificado, True)
        oCmd.Parameters.Add("@Certificado", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Certificado, True)
        oCmd.Parameters.Add("@condicionesDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(condicionesDePago, True)
        oCmd.Parameters.Add("@subtotal", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(subtotal, False)
        oCmd.Parameters.Add("@descuento", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(descuento, False)
        ' TipoCambio is sent as text of up to 10 characters, not as a number.
        oCmd.Parameters.Add("@TipoCambio", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(TipoCambio, True)
        oCmd.Parameters.Add("@Moneda", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Moneda, True)
        oCmd.Parameters.Add("@total", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(total, False)
        oCmd.Parameters.Add("@ImporteEnLetra", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(ImporteEnLetra, True)
        oCmd.Parameters.Add("@tipoDeComprobante", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(tipoDeComprobante, True)
        oCmd.Parameters.Add("@Exportacion", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Exportacion, True)
        oCmd.Parameters.Add("@metodoDePago", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(metodoDePago, True)
        oCmd.Parameters.Add("@lugarExpedicion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(lugarExpedicion, True)
        oCmd.Parameters.Add("@Confirmacion", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Confirmacion, True)
        ' The parameter names drop "De" (@TotalImpuestosRetenidos) even though the method's
        ' arguments keep it.
        oCmd.Parameters.Add("@TotalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosRetenidos, False)
        oCmd.Parameters.Add("@TotalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(TotalDeImpuestosTrasladados, False)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the issuer block of a credit note through sp_RegrabarDatosEmisorNDC40: issuer
    ''' number, RFC, name, tax regime and the FacAtrAdquiriente value.
    ''' </summary>
    Public Function RegrabarDatosEmisorNDC40(ByVal BdD As String, ByVal Srvr As String, NotaDeCredito As Integer, Numero As Integer, rfc As Object, nombre As Object, RegimenFiscal As Object, FacAtrAdquiriente As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosEmisorNDC40")
        oCmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        ' Numero is an Integer but goes through ValidaNulosCampoN with the True flag, unlike the
        ' amounts elsewhere, which use False.
        oCmd.Parameters.Add("@Emisor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        oCmd.Parameters.Add("@Emisor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(rfc, True)
        oCmd.Parameters.Add("@Emisor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(nombre, True)
        ' RegimenFiscal and FacAtrAdquiriente reach ValidaNulosCampoA unconverted, so a DBNull
        ' value is handled there.
        oCmd.Parameters.Add("@Emisor_RegimenFiscal", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(RegimenFiscal, True)
        oCmd.Parameters.Add("@Emisor_FacAtrAdquiriente", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FacAtrAdquiriente, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the receiver block of a credit note through sp_RegrabarDatosReceptorNDC40, with
    ''' every text field passed using the True flag of ValidaNulosCampoA.
    ''' </summary>
    Public Function RegrabarDatosReceptorNDC40(ByVal BdD As String, ByVal Srvr As String, NotaDeCredito As Integer, Numero As Integer,
                                          rfc As Object, nombre As Object, DomicilioFiscal As Object, ResidenciaFiscal As Object,
                                          NumRegIdTrib As Object,
                                               RegimenFiscal As Object, UsoCFDI As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosReceptorNDC40")
        oCmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        oCmd.Parameters.Add("@Receptor_numero", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Numero, True)
        oCmd.Parameters.Add("@Receptor_rfc", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(rfc, True)
        oCmd.Parameters.Add("@Receptor_nombre", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(nombre, True)
        ' DomicilioFiscal is sent as @Receptor_codigoPostal and ResidenciaFiscal as @Receptor_pais
        ' on the next line, so argument and parameter names differ here.
        oCmd.Parameters.Add("@Receptor_codigoPostal", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(DomicilioFiscal, True)
        oCmd.Parameters.Add("@Receptor_pais", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(ResidenciaFiscal, True)
        oCmd.Parameters.Add("@Receptor_NumRegIdTrib", SqlDbType.NVarChar, 40).Value = oProcGenerales.ValidaNulosCampoA(NumRegIdTrib, True)
        oCmd.Parameters.Add("@Receptor_RegimenFiscal", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(RegimenFiscal, True)
        oCmd.Parameters.Add("@Receptor_UsoCFDI", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(UsoCFDI, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the retained and transferred tax totals of a document keyed by Almacen, Caja,
    ''' Operacion and Consecutivo through sp_RegrabarDatosTotalImpuestos40, both bound as Float.
    ''' </summary>
    Public Function RegrabarDatosTotalImpuestos40(ByVal BdD As String, ByVal Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer,
                                                  totalImpuestosRetenidos As Decimal, totalImpuestosTrasladados As Decimal) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosTotalImpuestos40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@totalImpuestosRetenidos", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosRetenidos, False)
        oCmd.Parameters.Add("@totalImpuestosTrasladados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(totalImpuestosTrasladados, False)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites the stamp complement of a credit note through sp_RegrabarDatosComplementoTFDNDC40.
    ''' Its parameters match GrabarDatosComplementoTFD40 except that NotaDeCredito replaces the four
    ''' document keys.
    ''' </summary>
    Public Function RegrabarDatosComplementoTFDNDC40(ByVal BdD As String, ByVal Srvr As String, NotaDeCredito As Integer,
                                                  Version As String, UUID As String, FechaTimbrado As String, RfcProvCertif As String,
                                 Leyenda As String, SelloCFD As Object, NoCertificadoSAT As Object, SelloSAT As Object,
                                 CodigoQR As Object, CadenaOriginal As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosComplementoTFDNDC40")
        oCmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
        oCmd.Parameters.Add("@version", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(Version, False)
        oCmd.Parameters.Add("@UUID", SqlDbType.NVarChar, 36).Value = oProcGenerales.ValidaNulosCampoA(UUID, False)
        oCmd.Parameters.Add("@FechaTimbrado", SqlDbType.NVarChar, 19).Value = oProcGenerales.ValidaNulosCampoA(FechaTimbrado, False)
        oCmd.Parameters.Add("@RfcProvCertif", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcProvCertif, False)
        oCmd.Parameters.Add("@Leyenda", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(Leyenda, False)
        oCmd.Parameters.Add("@selloCFD", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloCFD, False)
        oCmd.Parameters.Add("@noCertificadoSAT", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(NoCertificadoSAT, False)
        oCmd.Parameters.Add("@selloSAT", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(SelloSAT, False)
        ' As in the save method, CodigoQR skips ValidaNulosCampoA and is bound to an Image
        ' parameter, so the caller supplies bytes or DBNull.Value.
        oCmd.Parameters.Add("@CodigoQR", SqlDbType.Image).Value = CodigoQR
        oCmd.Parameters.Add("@CadenaOriginal", SqlDbType.NVarChar).Value = oProcGenerales.ValidaNulosCampoA(CadenaOriginal, False)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites a line item of a document keyed by Almacen, Caja, Operacion and Consecutivo through
    ''' sp_RegrabarDatosConceptos40, including its property account and its retained (IR) and
    ''' transferred (IT) tax amounts. No Secuencia is sent, so the line is identified by the
    ''' document keys alone.
    ''' </summary>
    Public Function RegrabarDatosConceptos40(ByVal BdD As String, ByVal Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer,
                                                    cantidad As Decimal, unidad As Object, noIdentificacion As Object, descripcion As Object,
                                                    valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal,
                                                    IT_Importe As Decimal) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosConceptos40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@cantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(cantidad, False)
        oCmd.Parameters.Add("@unidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(unidad, True)
        oCmd.Parameters.Add("@noIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(noIdentificacion, True)
        ' The description limit here is 500 characters, while the line-item save method allows
        ' 1000.
        oCmd.Parameters.Add("@descripcion", SqlDbType.NVarChar, 500).Value = oProcGenerales.ValidaNulosCampoA(descripcion, True)
        oCmd.Parameters.Add("@valorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(valorUnitario, False)
        oCmd.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(Importe, False)
        oCmd.Parameters.Add("@cuentaPredial", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(cuentaPredial, True)
        oCmd.Parameters.Add("@IR_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IR_Importe, False)
        oCmd.Parameters.Add("@IT_importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(IT_Importe, False)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites one customs entry of a document's line item, picked by SecuenciaIA, through
    ''' sp_RegrabarDatosInformacionAduanera40, sending its number, date and customs office. Only the
    ''' keys, SecuenciaIA and those three customs values are bound to parameters.
    ''' </summary>
    Public Function RegrabarDatosInformacionAduanera40(ByVal BdD As String, ByVal Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer,
                                                            SecuenciaIA As Integer, IANumero As Object, IAFecha As Object, IAAduana As Object,
                                                    valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal,
                                                    IT_Importe As Decimal) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosInformacionAduanera40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        oCmd.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        ' IAFecha is sent as text of up to 10 characters.
        oCmd.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        oCmd.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites one part, chosen by SecuenciaP, of a document keyed by Almacen, Caja, Operacion and
    ''' Consecutivo, through sp_RegrabarDatosParte40. Its parameter names carry a P prefix, unlike
    ''' the save method's.
    ''' </summary>
    Public Function RegrabarDatosParte40(ByVal BdD As String, ByVal Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer,
                                         SecuenciaP As Integer, PCantidad As Decimal, PUnidad As Object, PNoIdentificacion As Object,
                                                    PDescripcion As Object, PValorUnitario As Decimal, PImporte As Decimal) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosParte40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        oCmd.Parameters.Add("@PCantidad", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PCantidad, False)
        oCmd.Parameters.Add("@PUnidad", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(PUnidad, True)
        oCmd.Parameters.Add("@PNoIdentificacion", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(PNoIdentificacion, True)
        oCmd.Parameters.Add("@PDescripcion", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(PDescripcion, True)
        oCmd.Parameters.Add("@PValorUnitario", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PValorUnitario, False)
        oCmd.Parameters.Add("@PImporte", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PImporte, False)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites one customs entry of a part, addressed by SecuenciaP for the part and SecuenciaIA
    ''' for the entry, through sp_RegrabarDatosPInformacionAduanera40. Like the line-item version,
    ''' it binds only the keys and the number, date and customs office.
    ''' </summary>
    Public Function RegrabarDatosPInformacionAduanera40(ByVal BdD As String, ByVal Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer,
                                                            SecuenciaP As Integer, SecuenciaIA As Integer, IANumero As Object, IAFecha As Object, IAAduana As Object,
                                                    valorUnitario As Decimal, Importe As Decimal, cuentaPredial As Object, IR_Importe As Decimal,
                                                    IT_Importe As Decimal) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosPInformacionAduanera40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@SecuenciaP", SqlDbType.Int).Value = SecuenciaP
        oCmd.Parameters.Add("@SecuenciaIA", SqlDbType.Int).Value = SecuenciaIA
        oCmd.Parameters.Add("@IANumero", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(IANumero, True)
        oCmd.Parameters.Add("@IAFecha", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(IAFecha, True)
        oCmd.Parameters.Add("@IAAduana", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(IAAduana, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites one tax line, addressed by Secuencia and SecuenciaRT, through
    ''' sp_RegrabarDatosImpuestosRT40, with its type, tax name, rate and amount.
    ''' </summary>
    Public Function RegrabarDatosImpuestosRT40(ByVal BdD As String, ByVal Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer,
                                               Secuencia As Integer, SecuenciaRT As Integer, TipoDeImpuesto As String,
                                               impuesto As Object, tasa As Decimal, importe As Decimal) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosImpuestosRT40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        oCmd.Parameters.Add("@SecuenciaRT", SqlDbType.Int).Value = SecuenciaRT
        ' TipoDeImpuesto is bound directly without ValidaNulosCampoA, so Nothing here leaves the
        ' parameter unsupplied.
        oCmd.Parameters.Add("@TipoDeImpuesto", SqlDbType.NVarChar, 1).Value = TipoDeImpuesto
        oCmd.Parameters.Add("@impuesto", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(impuesto, True)
        oCmd.Parameters.Add("@tasa", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(tasa, False)
        ' The amount uses the True flag of ValidaNulosCampoN, while the rate on the line above
        ' uses False.
        oCmd.Parameters.Add("@importe", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(importe, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites a document's addenda text, up to 4000 characters, through sp_RegrabarDatosAdenda40,
    ''' handling nulls the same way as GrabarDatosAdenda40.
    ''' </summary>
    Public Function RegrabarDatosAdenda40(ByVal BdD As String, ByVal Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer,
                                          Adenda As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosAdenda40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@Adenda", SqlDbType.NVarChar, 4000).Value = oProcGenerales.ValidaNulosCampoA(Adenda, True)

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Rewrites a document's stored XML through sp_RegrabarDatosXML40. As in GrabarDatosXML40, the
    ''' value is bound directly to an Image parameter, so it must be a byte array or DBNull.Value,
    ''' and the caller must close the returned reader to release the connection.
    ''' </summary>
    Public Function RegrabarDatosXML40(ByVal BdD As String, ByVal Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Long, Consecutivo As Integer, XML As Object) As SqlDataReader
        Dim oCnx As New SqlConnection
        Dim oCmd As New SqlCommand
        oCnx = Nothing
        oCmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(oCnx)
        PrepararComandoPA(oCnx, oCmd, "sp_RegrabarDatosXML40")
        oCmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        oCmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        oCmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        oCmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
        oCmd.Parameters.Add("@XML", SqlDbType.Image).Value = XML

        AbrirConexion(oCnx)

        Return oCmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
