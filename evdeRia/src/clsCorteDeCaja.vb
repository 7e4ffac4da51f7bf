' Runs a family of SQL Server stored procedures for one store (Almacen) and cash register (Caja),
' and returns each result as a SqlDataReader. Most queries take a date plus a from/to hour window
' as text, some are keyed by an operation number, and the InsertaRegistrosEn28V0x functions pass a
' full set of times, amounts and totals to their procedures. Every function follows the same
' steps: store BdD and Server in shared state, call PrepararConexion, call PrepararComandoPA with
' the procedure name, bind typed parameters, call AbrirConexion, then return whatever
' EjecutarLector yields. The returned reader is the caller's to close. BaseDeDatos keeps the last
' call's value, and ConexionAVI reads it from there.
Imports System.Data.SqlClient

Public Class clsCorteDeCaja
#Region "Corte de caja" '(31-05-15)
    ''' <summary>
    ''' Gets the cashier rows from sp_CCCajero for one store and register within a window of one
    ''' date. Fecha, HoraDesde and HoraHasta are Object and are sent as text, not as SQL date types,
    ''' so any comparison the procedure makes runs on whatever text format the caller supplies.
    ''' </summary>
    Public Function CorteDeCajaCajero(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, HoraDesde As Object, HoraHasta As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        ' Both variables are cleared right after New. From here on, the objects in use are the
        ' ones PrepararConexion and PrepararComandoPA leave in cnn and cmd. The cmd.Parameters
        ' calls below therefore depend on PrepararComandoPA assigning cmd.
        cnn = Nothing : cmd = Nothing
        ' BaseDeDatos and Server are assigned before PrepararConexion runs, and they keep these
        ' values after this function returns. ConexionAVI reports this call's BdD until another
        ' function here overwrites it.
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CCCajero")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Size 10 limits the text sent, and SqlParameter cuts a longer string to its first ten
        ' characters. A ten-character text such as a dd/MM/yyyy string passes whole, but the same
        ' text with a time appended would lose everything after the tenth character.
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        ' Hours are capped at eight characters, which an HH:mm:ss text fills exactly, so
        ' fractional seconds would be dropped. If an Object argument is Nothing, the parameter is
        ' left out of the call entirely. A SQL NULL needs DBNull.Value.
        cmd.Parameters.Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = HoraDesde
        cmd.Parameters.Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = HoraHasta

        ' The connection is opened only after every parameter is bound, so an exception while
        ' building the command does not leave an open connection behind.
        AbrirConexion(cnn)

        ' ExecuteReader runs with CommandBehavior.CloseConnection, so closing the returned reader
        ' also closes cnn. The reader must be closed before anything else uses that connection.
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Calls sp_CCFondoDeCaja with exactly the same five query arguments as CorteDeCajaCajero, so a
    ''' report can pass one set of store, register, date and hour values to both.
    ''' </summary>
    Public Function CorteDeCajaFondoDeCaja(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, HoraDesde As Object, HoraHasta As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CCFondoDeCaja")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = HoraDesde
        cmd.Parameters.Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = HoraHasta

        AbrirConexion(cnn)

        ' Only locals hold the connection and command, and no field is shared between calls.
        ' Several readers from these functions can therefore be open at once, each on the cnn
        ' prepared for its own call.
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Takes no hour window: sp_CCDesgloseDeIncrementos is keyed by store, register and date alone.
    ''' The hours used by the other queries do not narrow this result.
    ''' </summary>
    Public Function CorteDeCajaDesgloseDeIncrementos(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CCDesgloseDeIncrementos")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Same store, register, date and hour window as the other window queries, sent to
    ''' sp_CCMovimientosDiarios.
    ''' </summary>
    Public Function CorteDeCajaMovimientosDiarios(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, HoraDesde As Object, HoraHasta As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CCMovimientosDiarios")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = HoraDesde
        cmd.Parameters.Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = HoraHasta

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Keyed by a single operation number rather than a date. It returns what
    ''' sp_CDCObtieneFacturasDeUnaVenta yields for that operation on this store and register.
    ''' </summary>
    Public Function CorteDeCajaFacturasPorVenta(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCObtieneFacturasDeUnaVenta")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Operacion is an Object bound as Int. SqlClient converts it only when the command
        ' executes, so a non-numeric value fails inside EjecutarLector rather than on this line.
        cmd.Parameters.Add("@Operacion", SqlDbType.Int).Value = Operacion

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Credit-note query over the usual date and hour window, routed to
    ''' sp_CCNotasDeCreditoNormales.
    ''' </summary>
    Public Function CorteDeCajaNDCNormales(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, HoraDesde As Object, HoraHasta As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CCNotasDeCreditoNormales")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = HoraDesde
        cmd.Parameters.Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = HoraHasta

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Same arguments as CorteDeCajaNDCNormales, sent to sp_CCNotasDeCreditoPorSobrante. The two
    ''' can be run in turn with identical inputs.
    ''' </summary>
    Public Function CorteDeCajaNDCPorSobrante(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, HoraDesde As Object, HoraHasta As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CCNotasDeCreditoPorSobrante")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = HoraDesde
        cmd.Parameters.Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = HoraHasta

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Runs sp_CCValesDeCaja over the same store, register, date and hour window as the queries
    ''' above.
    ''' </summary>
    Public Function CorteDeCajaValesDeCaja(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, HoraDesde As Object, HoraHasta As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CCValesDeCaja")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = HoraDesde
        cmd.Parameters.Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = HoraHasta

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' The only window query with an extra selector. TpoDeRegistro is appended after the hours, so
    ''' sp_CDCDetalleDePagos receives the window plus an integer that picks which records to list.
    ''' </summary>
    Public Function CorteDeCajaDetalleDePagos(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, HoraDesde As Object, HoraHasta As Object, TpoDeRegistro As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCDetalleDePagos")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = HoraDesde
        cmd.Parameters.Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = HoraHasta
        ' TpoDeRegistro is an Object. Nothing leaves the parameter out, and a value that cannot
        ' become an integer fails when the reader is requested.
        cmd.Parameters.Add("@TpoDeRegistro", SqlDbType.Int).Value = TpoDeRegistro

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Runs sp_CDCAbonosACreditos over the usual window. Its parameter list matches
    ''' CorteDeCajaCajero one for one.
    ''' </summary>
    Public Function CorteDeCajaAbonosACreditos(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, HoraDesde As Object, HoraHasta As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCAbonosACreditos")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = HoraDesde
        cmd.Parameters.Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = HoraHasta

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Keyed by operation number plus the Aplicadas flag, with no date or hours.
    ''' sp_CDCNotasDeCredito receives exactly these four values.
    ''' </summary>
    Public Function CorteDeCajaNotasDeCredito(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Object, Aplicadas As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCNotasDeCredito")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.Int).Value = Operacion
        ' Aplicadas arrives as Integer but is bound as Bit, so it is converted to Boolean. For
        ' example, 0 sends 0, while 1, 2 or -1 all send 1.
        cmd.Parameters.Add("@Aplicadas", SqlDbType.Bit).Value = Aplicadas

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Takes the same four arguments as CorteDeCajaNotasDeCredito, including the Integer-to-Bit
    ''' Aplicadas flag. Only the procedure differs: sp_CDCAcumuladoNotasDeCredito.
    ''' </summary>
    Public Function CorteDeCajaAcumuladoNotasDeCredito(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Object, Aplicadas As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCAcumuladoNotasDeCredito")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.Int).Value = Operacion
        cmd.Parameters.Add("@Aplicadas", SqlDbType.Bit).Value = Aplicadas

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' A third procedure with the same operation and Aplicadas inputs,
    ''' sp_CDCNotasDeCreditoPorSobrante. It is separate from the window-based
    ''' CorteDeCajaNDCPorSobrante, which takes a date and hours instead of an operation.
    ''' </summary>
    Public Function CorteDeCajaNotasDeCreditoPorSobrante(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Operacion As Object, Aplicadas As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCNotasDeCreditoPorSobrante")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.Int).Value = Operacion
        cmd.Parameters.Add("@Aplicadas", SqlDbType.Bit).Value = Aplicadas

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Runs sp_CDCDetalleDeDocumentos over the usual store, register, date and hour window.
    ''' </summary>
    Public Function CorteDeCajaDetalleDeDocumentos(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, HoraDesde As Object, HoraHasta As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCDetalleDeDocumentos")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = HoraDesde
        cmd.Parameters.Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = HoraHasta

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Runs sp_CDCTicketsCancelados over the same window. It is the last of the read queries in
    ''' this region.
    ''' </summary>
    Public Function CorteDeCajaTicketsCancelados(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, HoraDesde As Object, HoraHasta As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCTicketsCancelados")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@HoraDesde", SqlDbType.NVarChar, 8).Value = HoraDesde
        cmd.Parameters.Add("@HoraHasta", SqlDbType.NVarChar, 8).Value = HoraHasta

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Passes one header record for a store, register and date to sp_CDCInsertaRegistrosEn28V03:
    ''' start time, fund, six fixed time/increment pairs, a total, and the closing date and hour.
    ''' The signature has room for exactly six pairs.
    ''' </summary>
    Public Function InsertaRegistrosEn28V03(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, HoraDeInicio As Object, Fondo As Decimal, Hora1 As Object, Incremento1 As Decimal, Hora2 As Object, Incremento2 As Decimal, Hora3 As Object, Incremento3 As Decimal, Hora4 As Object, Incremento4 As Decimal, Hora5 As Object, Incremento5 As Decimal, Hora6 As Object, Incremento6 As Decimal, Total As Decimal, FechaDeCierre As Object, HoraDeCierre As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCInsertaRegistrosEn28V03")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@HoraDeInicio", SqlDbType.NVarChar, 8).Value = HoraDeInicio
        ' Fondo is a Decimal but is bound as Float, so it reaches the server as the nearest
        ' double. For example, 0.1 is not exactly representable there. The increments and Total
        ' below go through the same conversion.
        cmd.Parameters.Add("@Fondo", SqlDbType.Float).Value = Fondo
        cmd.Parameters.Add("@Hora1", SqlDbType.NVarChar, 8).Value = Hora1
        cmd.Parameters.Add("@Incremento1", SqlDbType.Float).Value = Incremento1
        cmd.Parameters.Add("@Hora2", SqlDbType.NVarChar, 8).Value = Hora2
        cmd.Parameters.Add("@Incremento2", SqlDbType.Float).Value = Incremento2
        cmd.Parameters.Add("@Hora3", SqlDbType.NVarChar, 8).Value = Hora3
        cmd.Parameters.Add("@Incremento3", SqlDbType.Float).Value = Incremento3
        cmd.Parameters.Add("@Hora4", SqlDbType.NVarChar, 8).Value = Hora4
        cmd.Parameters.Add("@Incremento4", SqlDbType.Float).Value = Incremento4
        cmd.Parameters.Add("@Hora5", SqlDbType.NVarChar, 8).Value = Hora5
        cmd.Parameters.Add("@Incremento5", SqlDbType.Float).Value = Incremento5
        cmd.Parameters.Add("@Hora6", SqlDbType.NVarChar, 8).Value = Hora6
        cmd.Parameters.Add("@Incremento6", SqlDbType.Float).Value = Incremento6
        ' Total is sent as given. Nothing in this function derives it from Fondo or the six
        ' increments.
        cmd.Parameters.Add("@Total", SqlDbType.Float).Value = Total
        ' The closing date and hour use the same 10- and 8-character text caps as Fecha and the
        ' Hora fields.
        cmd.Parameters.Add("@FechaDeCierre", SqlDbType.NVarChar, 10).Value = FechaDeCierre
        cmd.Parameters.Add("@HoraDeCierre", SqlDbType.NVarChar, 8).Value = HoraDeCierre
        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Sends one per-operation record to sp_CDCInsertaRegistrosEn28V04: identifiers, series letter,
    ''' invoice, time, customer, and a breakdown of sale and payment totals.
    ''' </summary>
    Public Function InsertaRegistrosEn28V04(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, Operacion As Object, Consecutivo As Object, ConsecutivoParaAbonoACredito As Object, Letra As Object, Factura As Object, Hora As Object, Cliente As Integer, Nombre As Object, TotalImporteDeVenta As Decimal, TotalPagoEnEfectivo As Decimal, TotalCambio As Decimal, TotalEfectivo As Decimal, TotalDocumentos As Decimal, TotalCredito As Decimal, TotalVales As Decimal, TotalMonedaExtranjera As Decimal, TotalNotasDeCredito As Decimal, NotasDeCreditoPorSobrante As Decimal) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCInsertaRegistrosEn28V04")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@Operacion", SqlDbType.Int).Value = Operacion
        ' Consecutivo is bound as BigInt and holds 64-bit values. ConsecutivoParaAbonoACredito is
        ' bound as Int, so anything above 2,147,483,647 fails when executed.
        cmd.Parameters.Add("@Consecutivo", SqlDbType.BigInt).Value = Consecutivo
        cmd.Parameters.Add("@ConsecutivoParaAbonoACredito", SqlDbType.Int).Value = ConsecutivoParaAbonoACredito
        ' Letra is capped at two characters and Nombre, below, at 100. Longer text is cut rather
        ' than rejected.
        cmd.Parameters.Add("@Letra", SqlDbType.NVarChar, 2).Value = Letra
        cmd.Parameters.Add("@Factura", SqlDbType.Int).Value = Factura
        cmd.Parameters.Add("@Hora", SqlDbType.NVarChar, 8).Value = Hora
        cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmd.Parameters.Add("@Nombre", SqlDbType.NVarChar, 100).Value = Nombre
        ' Each amount from here down is a Decimal converted to double on the way to the server. No
        ' total is checked against the others in this function.
        cmd.Parameters.Add("@TotalImporteDeVenta", SqlDbType.Float).Value = TotalImporteDeVenta
        cmd.Parameters.Add("@TotalPagoEnEfectivo", SqlDbType.Float).Value = TotalPagoEnEfectivo
        cmd.Parameters.Add("@TotalCambio", SqlDbType.Float).Value = TotalCambio
        cmd.Parameters.Add("@TotalEfectivo", SqlDbType.Float).Value = TotalEfectivo
        cmd.Parameters.Add("@TotalDocumentos", SqlDbType.Float).Value = TotalDocumentos
        cmd.Parameters.Add("@TotalCredito", SqlDbType.Float).Value = TotalCredito
        cmd.Parameters.Add("@TotalVales", SqlDbType.Float).Value = TotalVales
        cmd.Parameters.Add("@TotalMonedaExtranjera", SqlDbType.Float).Value = TotalMonedaExtranjera
        cmd.Parameters.Add("@TotalNotasDeCredito", SqlDbType.Float).Value = TotalNotasDeCredito
        cmd.Parameters.Add("@NotasDeCreditoPorSobrante", SqlDbType.Float).Value = NotasDeCreditoPorSobrante

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Its signature and parameter binding are identical to InsertaRegistrosEn28V04, and only the
    ''' procedure name differs. The same argument list can go to either call in the same order.
    ''' </summary>
    Public Function InsertaRegistrosEn28V05(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, Operacion As Object, Consecutivo As Object, ConsecutivoParaAbonoACredito As Object, Letra As Object, Factura As Object, Hora As Object, Cliente As Integer, Nombre As Object, TotalImporteDeVenta As Decimal, TotalPagoEnEfectivo As Decimal, TotalCambio As Decimal, TotalEfectivo As Decimal, TotalDocumentos As Decimal, TotalCredito As Decimal, TotalVales As Decimal, TotalMonedaExtranjera As Decimal, TotalNotasDeCredito As Decimal, NotasDeCreditoPorSobrante As Decimal) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCInsertaRegistrosEn28V05")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@Operacion", SqlDbType.Int).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.BigInt).Value = Consecutivo
        cmd.Parameters.Add("@ConsecutivoParaAbonoACredito", SqlDbType.Int).Value = ConsecutivoParaAbonoACredito
        cmd.Parameters.Add("@Letra", SqlDbType.NVarChar, 2).Value = Letra
        cmd.Parameters.Add("@Factura", SqlDbType.Int).Value = Factura
        cmd.Parameters.Add("@Hora", SqlDbType.NVarChar, 8).Value = Hora
        cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmd.Parameters.Add("@Nombre", SqlDbType.NVarChar, 100).Value = Nombre
        cmd.Parameters.Add("@TotalImporteDeVenta", SqlDbType.Float).Value = TotalImporteDeVenta
        cmd.Parameters.Add("@TotalPagoEnEfectivo", SqlDbType.Float).Value = TotalPagoEnEfectivo
        cmd.Parameters.Add("@TotalCambio", SqlDbType.Float).Value = TotalCambio
        cmd.Parameters.Add("@TotalEfectivo", SqlDbType.Float).Value = TotalEfectivo
        cmd.Parameters.Add("@TotalDocumentos", SqlDbType.Float).Value = TotalDocumentos
        cmd.Parameters.Add("@TotalCredito", SqlDbType.Float).Value = TotalCredito
        cmd.Parameters.Add("@TotalVales", SqlDbType.Float).Value = TotalVales
        cmd.Parameters.Add("@TotalMonedaExtranjera", SqlDbType.Float).Value = TotalMonedaExtranjera
        cmd.Parameters.Add("@TotalNotasDeCredito", SqlDbType.Float).Value = TotalNotasDeCredito
        cmd.Parameters.Add("@NotasDeCreditoPorSobrante", SqlDbType.Float).Value = NotasDeCreditoPorSobrante

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Sends a folio-numbered record with a concept text and a value to
    ''' sp_CDCInsertaRegistrosEn28V06. Here Cliente is text capped at 60 characters, whereas V04 and
    ''' V05 bind Cliente as an integer.
    ''' </summary>
    Public Function InsertaRegistrosEn28V06(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, Folio As Integer, Cliente As Object, Concepto As Object, Valor As Decimal) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCInsertaRegistrosEn28V06")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@Folio", SqlDbType.Int).Value = Folio
        cmd.Parameters.Add("@Cliente", SqlDbType.NVarChar, 60).Value = Cliente
        cmd.Parameters.Add("@Concepto", SqlDbType.NVarChar, 100).Value = Concepto
        cmd.Parameters.Add("@Valor", SqlDbType.Float).Value = Valor

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Sends a document record to sp_CDCInsertaRegistrosEn28V07: institution name (50 characters),
    ''' document number, value, customer number and name, operation, and consecutive.
    ''' </summary>
    Public Function InsertaRegistrosEn28V07(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, Institucion As Object, Documento As Integer, Valor As Decimal, Cliente As Integer, Nombre As Object, Operacion As Integer, Consecutivo As Decimal) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCInsertaRegistrosEn28V07")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@Institucion", SqlDbType.NVarChar, 50).Value = Institucion
        cmd.Parameters.Add("@Documento", SqlDbType.Int).Value = Documento
        cmd.Parameters.Add("@Valor", SqlDbType.Float).Value = Valor
        cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        cmd.Parameters.Add("@Nombre", SqlDbType.NVarChar, 100).Value = Nombre
        cmd.Parameters.Add("@Operacion", SqlDbType.Int).Value = Operacion
        ' Consecutivo is a Decimal bound as Float. Whole numbers stay exact only up to 2^53, so
        ' for example 9,007,199,254,740,993 arrives rounded to a neighbouring double.
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Float).Value = Consecutivo

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Passes store, register, date, operation and consecutive to sp_CDCInsertaRegistrosEn28V08.
    ''' Here Operacion is bound as BigInt and Consecutivo as Int, the reverse of the types V04 and
    ''' V05 use for those names.
    ''' </summary>
    Public Function InsertaRegistrosEn28V08(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object, Operacion As Object, Consecutivo As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCInsertaRegistrosEn28V08")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        cmd.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Calls sp_CDCLimpiaTablasParaCorte with the same store, register and date key that
    ''' CorteDeCajaDesgloseDeIncrementos uses, and with no hour window. Its reader needs closing
    ''' like any other.
    ''' </summary>
    Public Function LimpiaTablasParaCorte(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, Fecha As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmd As New SqlCommand

        cnn = Nothing : cmd = Nothing
        BaseDeDatos = BdD : Server = Srvr : PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmd, "sp_CDCLimpiaTablasParaCorte")

        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Fecha", SqlDbType.NVarChar, 10).Value = Fecha

        AbrirConexion(cnn)

        Return EjecutarLector(cmd)
    End Function
#End Region
    ''' <summary>
    ''' Cadena de conexión a la base y el servidor que dejó fijos la última llamada a evdeRia.
    ''' </summary>
    Public ReadOnly Property ConexionAVI As String
        Get
            ' BaseDeDatos is read at the moment the property is accessed. The string therefore
            ' changes as soon as any function in this class runs again with a different BdD, even
            ' from another instance.
            Return CadenaDeConexion(BaseDeDatos)
        End Get
    End Property
End Class
