' Calls a set of SQL Server stored procedures named for cash-register (caja) work within a
' warehouse (almacen). These cover reading, saving, re-saving and deleting a register's print
' setup; opening, closing and reopening its day; changing its starting cash; and fetching sales
' counts and totals over ranges of registers and dates. Every method follows one path: copy the
' database and server names into the shared BaseDeDatos and Server values, let PrepararConexion
' and PrepararComandoPA build the connection and command, bind typed parameters, open the
' connection through AbrirConexion and return an open SqlDataReader. Because each reader is
' created with CommandBehavior.CloseConnection, the caller owns it, and closing it is what closes
' the connection. The class keeps no state of its own, so its methods can be called in any order;
' the only shared state is the database and server pair they overwrite.
Option Strict Off
Imports System.Data.SqlClient
Imports clsProcGenerales.clsProcGenerales
Imports System.Windows.Forms

''' <summary>
''' Has no fields and no constructor logic, so one instance can serve any number of calls; each
''' method builds its own connection and command and hands both off inside the returned reader.
''' </summary>
Public Class clsMantCajas

    ''' <summary>
    ''' Looks up one register by warehouse and register number through sp_DatosDeLaCaja. The rows
    ''' and columns of the reader are whatever that procedure selects, and an unknown pair is not
    ''' checked here.
    ''' </summary>
    Public Function ConsultaDatosCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        ' The New objects created above are dropped at once. From here on, cnn and cmmd hold only
        ' what PrepararConexion and PrepararComandoPA put into them, and the Parameters.Add calls
        ' below need cmmd to be set by then.
        cnn = Nothing
        cmmd = Nothing

        ' BaseDeDatos and Server are shared values brought in by the clsProcGenerales import, not
        ' locals. They are assigned before PrepararConexion so the connection is built for this
        ' call's database and server, and they stay changed for any other code that reads them
        ' afterward.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_DatosDeLaCaja")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        ' The connection is opened only after every parameter is bound, and ExecuteReader needs it
        ' open; if opening or executing fails, the exception goes straight to the caller because
        ' nothing here catches it.
        AbrirConexion(cnn)

        ' CloseConnection ties the connection's lifetime to the reader: the caller must close or
        ' dispose the returned reader, and until then the connection stays open.
        ConsultaDatosCaja = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Saves a new register's print setup for a warehouse. Unlike RegrabarDatosCaja it takes no
    ''' register number, so any register number is settled by sp_GrabarCaja, and its result reaches
    ''' the caller only through the returned reader.
    ''' </summary>
    Public Function GrabarDatosCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ImprimirTicket As Boolean, Membrete As Object, Leyenda As Object, MembreteDeNotaDeCredito As Object, LeyendaDeNotaDeCredito As Object, MembreteDeValeDeCaja As Object, LeyendaDeValeDeCaja As Object, MembreteDeCotizacion As Object, LeyendaDeCotizacion As Object, ByVal SeleccionarImpresoraDeTickets As Boolean, ByVal NombreImpresoraDeTickets As Object, ByVal RutaImpresoraDeTickets As Object, ByVal SeleccionarImpresoraDeNotas As Boolean, ByVal NombreImpresoraDeNotas As Object, ByVal RutaImpresoraDeNotas As Object, SeleccionarImpresoraDeFacturas As Boolean, NombreImpresoraDeFacturas As Object, RutaImpresoraDeFacturas As Object, MostrarCodigoDeProducto As Boolean, ImpresionPPLB As Boolean, ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String, LetraDeFacturas As Object, ConsecutivoDeFacturas As Integer, UsarConsecutivoGeneral As Boolean) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_GrabarCaja")

        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@ImprimirTicket", SqlDbType.Bit).Value = ImprimirTicket
        ' The eight header and legend arguments are Object, and each passes through
        ' oProcGenerales.ValidaNulosCampoN with True before being bound as Int. Boolean and
        ' Integer arguments such as ImprimirTicket are bound exactly as they come.
        cmmd.Parameters.Add("@Membrete", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Membrete, True)
        cmmd.Parameters.Add("@Leyenda", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Leyenda, True)
        cmmd.Parameters.Add("@MembreteDeNotaDeCredito", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(MembreteDeNotaDeCredito, True)
        cmmd.Parameters.Add("@LeyendaDeNotaDeCredito", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(LeyendaDeNotaDeCredito, True)
        cmmd.Parameters.Add("@MembreteDeValeDeCaja", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(MembreteDeValeDeCaja, True)
        cmmd.Parameters.Add("@LeyendaDeValeDeCaja", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(LeyendaDeValeDeCaja, True)
        cmmd.Parameters.Add("@MembreteDeCotizacion", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(MembreteDeCotizacion, True)
        cmmd.Parameters.Add("@LeyendaDeCotizacion", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(LeyendaDeCotizacion, True)

        ' Each of the three printer groups, for tickets, notas and facturas, sends a Bit flag
        ' followed by a name and a path, always in that order.
        cmmd.Parameters.Add("@SeleccionarImpresoraDeTickets", SqlDbType.Bit).Value = SeleccionarImpresoraDeTickets
        ' Printer names and paths are Object and pass through ValidaNulosCampoA with True. With a
        ' fixed Size of 100 or 256, a longer string is cut to that many characters when sent, so a
        ' 300-character path arrives as its first 256.
        cmmd.Parameters.Add("@NombreImpresoraDeTickets", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(NombreImpresoraDeTickets, True)
        cmmd.Parameters.Add("@RutaImpresoraDeTickets", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(RutaImpresoraDeTickets, True)
        cmmd.Parameters.Add("@SeleccionarImpresoraDeNotas", SqlDbType.Bit).Value = SeleccionarImpresoraDeNotas
        cmmd.Parameters.Add("@NombreImpresoraDeNotas", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(NombreImpresoraDeNotas, True)
        cmmd.Parameters.Add("@RutaImpresoraDeNotas", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(RutaImpresoraDeNotas, True)
        cmmd.Parameters.Add("@SeleccionarImpresoraDeFacturas", SqlDbType.Bit).Value = SeleccionarImpresoraDeFacturas
        cmmd.Parameters.Add("@NombreImpresoraDeFacturas", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(NombreImpresoraDeFacturas, True)
        cmmd.Parameters.Add("@RutaImpresoraDeFacturas", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(RutaImpresoraDeFacturas, True)

        cmmd.Parameters.Add("@MostrarCodigoDeProducto", SqlDbType.Bit).Value = MostrarCodigoDeProducto
        cmmd.Parameters.Add("@ImpresionPPLB", SqlDbType.Bit).Value = ImpresionPPLB

        ' Usuario is limited to 15 characters, and FechaDeActualizacion is sent as a 10-character
        ' NVarChar string rather than a date type, so its format is whatever the caller built.
        ' Neither goes through ValidaNulosCampoA, so both are bound unchanged.
        cmmd.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = UsuarioAGrabar
        cmmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion
        ' LetraDeFacturas goes through ValidaNulosCampoA like the printer text, but
        ' ConsecutivoDeFacturas and UsarConsecutivoGeneral are typed Integer and Boolean and are
        ' sent directly.
        cmmd.Parameters.Add("@LetraDeFacturas", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(LetraDeFacturas, True)
        cmmd.Parameters.Add("@ConsecutivoDeFacturas", SqlDbType.Int).Value = ConsecutivoDeFacturas
        cmmd.Parameters.Add("@UsarConsecutivoGeneral", SqlDbType.Bit).Value = UsarConsecutivoGeneral

        AbrirConexion(cnn)

        ' The reader carries whatever sp_GrabarCaja selects; closing it also closes the connection
        ' opened above.
        GrabarDatosCaja = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    Public Function RegrabarDatosCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ImprimirTicket As Integer, Membrete As Object, Leyenda As Object, MembreteDeNotaDeCredito As Object, LeyendaDeNotaDeCredito As Object, MembreteDeValeDeCaja As Object, LeyendaDeValeDeCaja As Object, MembreteDeCotizacion As Object, LeyendaDeCotizacion As Object, ByVal SeleccionarImpresoraDeTickets As Boolean, ByVal NombreImpresoraDeTickets As Object, ByVal RutaImpresoraDeTickets As Object, ByVal SeleccionarImpresoraDeNotas As Boolean, ByVal NombreImpresoraDeNotas As Object, ByVal RutaImpresoraDeNotas As Object, SeleccionarImpresoraDeFacturas As Boolean, NombreImpresoraDeFacturas As Object, RutaImpresoraDeFacturas As Object, MostrarCodigoDeProducto As Boolean, ImpresionPPLB As Boolean, ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String, LetraDeFacturas As Object, ConsecutivoDeFacturas As Integer, UsarConsecutivoGeneral As Boolean) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_RegrabarCaja")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Here ImprimirTicket is an Integer and is bound as Int, whereas GrabarDatosCaja takes a
        ' Boolean and binds Bit. A caller that passes a Boolean into this parameter gets VB's
        ' conversion, so True arrives as -1, not 1.
        cmmd.Parameters.Add("@ImprimirTicket", SqlDbType.Int).Value = ImprimirTicket
        cmmd.Parameters.Add("@Membrete", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Membrete, True)
        cmmd.Parameters.Add("@Leyenda", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Leyenda, True)
        cmmd.Parameters.Add("@MembreteDeNotaDeCredito", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(MembreteDeNotaDeCredito, True)
        cmmd.Parameters.Add("@LeyendaDeNotaDeCredito", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(LeyendaDeNotaDeCredito, True)
        cmmd.Parameters.Add("@MembreteDeValeDeCaja", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(MembreteDeValeDeCaja, True)
        cmmd.Parameters.Add("@LeyendaDeValeDeCaja", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(LeyendaDeValeDeCaja, True)
        cmmd.Parameters.Add("@MembreteDeCotizacion", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(MembreteDeCotizacion, True)
        cmmd.Parameters.Add("@LeyendaDeCotizacion", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(LeyendaDeCotizacion, True)

        ' Printer, user, date and invoice parameters from here on match GrabarDatosCaja in names,
        ' types, sizes and null handling.
        cmmd.Parameters.Add("@SeleccionarImpresoraDeTickets", SqlDbType.Bit).Value = SeleccionarImpresoraDeTickets
        cmmd.Parameters.Add("@NombreImpresoraDeTickets", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(NombreImpresoraDeTickets, True)
        cmmd.Parameters.Add("@RutaImpresoraDeTickets", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(RutaImpresoraDeTickets, True)
        cmmd.Parameters.Add("@SeleccionarImpresoraDeNotas", SqlDbType.Bit).Value = SeleccionarImpresoraDeNotas
        cmmd.Parameters.Add("@NombreImpresoraDeNotas", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(NombreImpresoraDeNotas, True)
        cmmd.Parameters.Add("@RutaImpresoraDeNotas", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(RutaImpresoraDeNotas, True)
        cmmd.Parameters.Add("@SeleccionarImpresoraDeFacturas", SqlDbType.Bit).Value = SeleccionarImpresoraDeFacturas
        cmmd.Parameters.Add("@NombreImpresoraDeFacturas", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(NombreImpresoraDeFacturas, True)
        cmmd.Parameters.Add("@RutaImpresoraDeFacturas", SqlDbType.NVarChar, 256).Value = oProcGenerales.ValidaNulosCampoA(RutaImpresoraDeFacturas, True)

        cmmd.Parameters.Add("@MostrarCodigoDeProducto", SqlDbType.Bit).Value = MostrarCodigoDeProducto
        cmmd.Parameters.Add("@ImpresionPPLB", SqlDbType.Bit).Value = ImpresionPPLB

        cmmd.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = UsuarioAGrabar
        cmmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion
        cmmd.Parameters.Add("@LetraDeFacturas", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(LetraDeFacturas, True)
        cmmd.Parameters.Add("@ConsecutivoDeFacturas", SqlDbType.Int).Value = ConsecutivoDeFacturas
        cmmd.Parameters.Add("@UsarConsecutivoGeneral", SqlDbType.Bit).Value = UsarConsecutivoGeneral

        AbrirConexion(cnn)

        ' As with the other setup calls, what comes back is decided by sp_RegrabarCaja, and the
        ' caller must close the reader.
        RegrabarDatosCaja = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Records a register's day opening through sp_AbrirCaja in one call: the operation date and
    ''' time, the starting cash, six timed cash increments, and the closed flag with its date and
    ''' time. A register with fewer increments still passes all six pairs.
    ''' </summary>
    Public Function AbrirCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal FechaDeOperacion As Object, ByVal HoraDeOperacion As Object, ByVal EfectivoAlIniciarElDia As Decimal, ByVal HoraDeIncremento1 As Object, ByVal ImporteDeIncremento1 As Decimal, ByVal HoraDeIncremento2 As Object, ByVal ImporteDeIncremento2 As Decimal, ByVal HoraDeIncremento3 As Object, ByVal ImporteDeIncremento3 As Decimal, ByVal HoraDeIncremento4 As Object, ByVal ImporteDeIncremento4 As Decimal, ByVal HoraDeIncremento5 As Object, ByVal ImporteDeIncremento5 As Decimal, ByVal HoraDeIncremento6 As Object, ByVal ImporteDeIncremento6 As Decimal, ByVal CajaCerrada As Boolean, ByVal FechaDeCierre As Object, ByVal HoraDeCierre As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmmd, "sp_AbrirCaja")

        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        ' Date and time arguments are Object and bound unchanged to fixed-width Char parameters,
        ' 10 wide for dates and 8 for times. Nothing here checks their format, and a longer value
        ' is cut to the width, so a 19-character date-time string keeps only its first 10
        ' characters.
        cmmd.Parameters.Add("@FechaDeOperacion", SqlDbType.Char, 10).Value = FechaDeOperacion
        cmmd.Parameters.Add("@HoraDeOperacion", SqlDbType.Char, 8).Value = HoraDeOperacion
        ' Amounts arrive as Decimal but are bound as Float, a double-precision type, so each is
        ' converted to Double on the way; a value like 0.1 cannot be held exactly in binary
        ' floating point.
        cmmd.Parameters.Add("@EfectivoAlIniciarElDia", SqlDbType.Float).Value = EfectivoAlIniciarElDia
        cmmd.Parameters.Add("@HoraDeIncremento1", SqlDbType.Char, 8).Value = HoraDeIncremento1
        cmmd.Parameters.Add("@ImporteDeIncremento1", SqlDbType.Float).Value = ImporteDeIncremento1
        cmmd.Parameters.Add("@HoraDeIncremento2", SqlDbType.Char, 8).Value = HoraDeIncremento2
        cmmd.Parameters.Add("@ImporteDeIncremento2", SqlDbType.Float).Value = ImporteDeIncremento2
        cmmd.Parameters.Add("@HoraDeIncremento3", SqlDbType.Char, 8).Value = HoraDeIncremento3
        cmmd.Parameters.Add("@ImporteDeIncremento3", SqlDbType.Float).Value = ImporteDeIncremento3
        cmmd.Parameters.Add("@HoraDeIncremento4", SqlDbType.Char, 8).Value = HoraDeIncremento4
        cmmd.Parameters.Add("@ImporteDeIncremento4", SqlDbType.Float).Value = ImporteDeIncremento4
        cmmd.Parameters.Add("@HoraDeIncremento5", SqlDbType.Char, 8).Value = HoraDeIncremento5
        cmmd.Parameters.Add("@ImporteDeIncremento5", SqlDbType.Float).Value = ImporteDeIncremento5
        cmmd.Parameters.Add("@HoraDeIncremento6", SqlDbType.Char, 8).Value = HoraDeIncremento6
        cmmd.Parameters.Add("@ImporteDeIncremento6", SqlDbType.Float).Value = ImporteDeIncremento6
        ' CajaCerrada, FechaDeCierre and HoraDeCierre let the opening call carry a closed state
        ' too; they are passed as supplied, with no check against the opening values.
        cmmd.Parameters.Add("@CajaCerrada", SqlDbType.Bit).Value = CajaCerrada
        cmmd.Parameters.Add("@FechaDeCierre", SqlDbType.Char, 10).Value = FechaDeCierre
        cmmd.Parameters.Add("@HoraDeCierre", SqlDbType.Char, 8).Value = HoraDeCierre

        AbrirConexion(cnn)

        AbrirCaja = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Marks a register's day as closed through sp_CerrarCaja. FechaDeOperacion picks the day,
    ''' while FechaDeCierre and HoraDeCierre give the moment, bound to Char 10, Char 10 and Char 8.
    ''' Nothing here checks that the day was opened first.
    ''' </summary>
    Public Function CerrarCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal FechaDeOperacion As Object, ByVal FechaDeCierre As Object, ByVal HoraDeCierre As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmmd, "sp_CerrarCaja")

        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        cmmd.Parameters.Add("@FechaDeOperacion", SqlDbType.Char, 10).Value = FechaDeOperacion
        cmmd.Parameters.Add("@FechaDeCierre", SqlDbType.Char, 10).Value = FechaDeCierre
        cmmd.Parameters.Add("@HoraDeCierre", SqlDbType.Char, 8).Value = HoraDeCierre

        ' Opening comes last here as well, so a failure in parameter setup never leaves a
        ' connection open.
        AbrirConexion(cnn)

        CerrarCaja = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Reverses a close through sp_ReabrirCaja for one warehouse, register and operation day. It
    ''' sends no time, so what it resets is decided entirely by the procedure.
    ''' </summary>
    Public Function ReabrirCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal FechaDeOperacion As Object) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmmd, "sp_ReabrirCaja")

        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmmd.Parameters.Add("@FechaDeOperacion", SqlDbType.Char, 10).Value = FechaDeOperacion

        AbrirConexion(cnn)

        ReabrirCaja = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Sends the same cash fields as AbrirCaja, without the closed flag and closing date and time,
    ''' through sp_ModificarFondoDeCaja. All six increment pairs are always sent, so changing one
    ''' still requires passing values for the other five.
    ''' </summary>
    Public Function ModificarFondoDeCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal FechaDeOperacion As Object, ByVal HoraDeOperacion As Object, ByVal EfectivoAlIniciarElDia As Decimal, ByVal HoraDeIncremento1 As Object, ByVal ImporteDeIncremento1 As Decimal, ByVal HoraDeIncremento2 As Object, ByVal ImporteDeIncremento2 As Decimal, ByVal HoraDeIncremento3 As Object, ByVal ImporteDeIncremento3 As Decimal, ByVal HoraDeIncremento4 As Object, ByVal ImporteDeIncremento4 As Decimal, ByVal HoraDeIncremento5 As Object, ByVal ImporteDeIncremento5 As Decimal, ByVal HoraDeIncremento6 As Object, ByVal ImporteDeIncremento6 As Decimal) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmmd, "sp_ModificarFondoDeCaja")

        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        cmmd.Parameters.Add("@FechaDeOperacion", SqlDbType.Char, 10).Value = FechaDeOperacion
        cmmd.Parameters.Add("@HoraDeOperacion", SqlDbType.Char, 8).Value = HoraDeOperacion
        ' As in AbrirCaja, Decimal amounts go out as Float, and the Object times are bound to Char
        ' 8 without conversion.
        cmmd.Parameters.Add("@EfectivoAlIniciarElDia", SqlDbType.Float).Value = EfectivoAlIniciarElDia
        cmmd.Parameters.Add("@HoraDeIncremento1", SqlDbType.Char, 8).Value = HoraDeIncremento1
        cmmd.Parameters.Add("@ImporteDeIncremento1", SqlDbType.Float).Value = ImporteDeIncremento1
        cmmd.Parameters.Add("@HoraDeIncremento2", SqlDbType.Char, 8).Value = HoraDeIncremento2
        cmmd.Parameters.Add("@ImporteDeIncremento2", SqlDbType.Float).Value = ImporteDeIncremento2
        cmmd.Parameters.Add("@HoraDeIncremento3", SqlDbType.Char, 8).Value = HoraDeIncremento3
        cmmd.Parameters.Add("@ImporteDeIncremento3", SqlDbType.Float).Value = ImporteDeIncremento3
        cmmd.Parameters.Add("@HoraDeIncremento4", SqlDbType.Char, 8).Value = HoraDeIncremento4
        cmmd.Parameters.Add("@ImporteDeIncremento4", SqlDbType.Float).Value = ImporteDeIncremento4
        cmmd.Parameters.Add("@HoraDeIncremento5", SqlDbType.Char, 8).Value = HoraDeIncremento5
        cmmd.Parameters.Add("@ImporteDeIncremento5", SqlDbType.Float).Value = ImporteDeIncremento5
        cmmd.Parameters.Add("@HoraDeIncremento6", SqlDbType.Char, 8).Value = HoraDeIncremento6
        cmmd.Parameters.Add("@ImporteDeIncremento6", SqlDbType.Float).Value = ImporteDeIncremento6

        AbrirConexion(cnn)

        ModificarFondoDeCaja = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Deletes by Almacen and Caja through sp_BorrarCaja, with no confirmation or existence check
    ''' here; the reader returns whatever the procedure selects.
    ''' </summary>
    Public Function BorrarCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_BorrarCaja")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

        AbrirConexion(cnn)

        BorrarCaja = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' This and the report methods below take a range of registers, CajaDesde to CajaHasta, and a
    ''' date range as 10-character strings, all within one Almacen. For example, Almacen 2 with
    ''' registers 1 to 3; a single register is queried by passing the same number twice. The
    ''' procedures decide how the bounds are treated. This method runs sp_NumeroDeVentas, whose name
    ''' lacks the Normales in the method's name.
    ''' </summary>
    Public Function DatosNumeroVentasNormales(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal CajaDesde As Integer, ByVal CajaHasta As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_NumeroDeVentas")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@CajaDesde", SqlDbType.Int).Value = CajaDesde
        cmmd.Parameters.Add("@CajaHasta", SqlDbType.Int).Value = CajaHasta
        ' FechaDesde and FechaHasta are String here, unlike the Object dates of AbrirCaja, and are
        ' cut to 10 characters if longer.
        cmmd.Parameters.Add("@FechaDesde", SqlDbType.Char, 10).Value = FechaDesde
        cmmd.Parameters.Add("@FechaHasta", SqlDbType.Char, 10).Value = FechaHasta

        AbrirConexion(cnn)

        DatosNumeroVentasNormales = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Same five range parameters as DatosNumeroVentasNormales, sent to sp_NumeroDeVentasCanceladas
    ''' instead.
    ''' </summary>
    Public Function DatosNumeroVentasCanceladas(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal CajaDesde As Integer, ByVal CajaHasta As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_NumeroDeVentasCanceladas")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@CajaDesde", SqlDbType.Int).Value = CajaDesde
        cmmd.Parameters.Add("@CajaHasta", SqlDbType.Int).Value = CajaHasta
        cmmd.Parameters.Add("@FechaDesde", SqlDbType.Char, 10).Value = FechaDesde
        cmmd.Parameters.Add("@FechaHasta", SqlDbType.Char, 10).Value = FechaHasta

        AbrirConexion(cnn)

        DatosNumeroVentasCanceladas = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Takes a single Caja rather than a range, plus the date range, and calls sp_VentaInicial.
    ''' VentaFinal below has an identical signature and differs only in the procedure it runs.
    ''' </summary>
    Public Function VentaInicial(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_VentaInicial")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmmd.Parameters.Add("@FechaDesde", SqlDbType.Char, 10).Value = FechaDesde
        cmmd.Parameters.Add("@FechaHasta", SqlDbType.Char, 10).Value = FechaHasta

        AbrirConexion(cnn)

        VentaInicial = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Runs sp_VentaFinal with the same four values as VentaInicial; a caller needing both makes
    ''' two calls and gets two separate readers, each holding its own connection.
    ''' </summary>
    Public Function VentaFinal(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_VentaFinal")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmmd.Parameters.Add("@FechaDesde", SqlDbType.Char, 10).Value = FechaDesde
        cmmd.Parameters.Add("@FechaHasta", SqlDbType.Char, 10).Value = FechaHasta

        AbrirConexion(cnn)

        VentaFinal = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Range query like DatosNumeroVentasNormales, run through sp_VentasGrabadas.
    ''' </summary>
    Public Function DatosVentasGrabadas(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal CajaDesde As Integer, ByVal CajaHasta As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_VentasGrabadas")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@CajaDesde", SqlDbType.Int).Value = CajaDesde
        cmmd.Parameters.Add("@CajaHasta", SqlDbType.Int).Value = CajaHasta
        cmmd.Parameters.Add("@FechaDesde", SqlDbType.Char, 10).Value = FechaDesde
        cmmd.Parameters.Add("@FechaHasta", SqlDbType.Char, 10).Value = FechaHasta

        AbrirConexion(cnn)

        DatosVentasGrabadas = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Range query sent to sp_VentasExcentas with the same five range parameters; the method and
    ''' procedure names share that spelling.
    ''' </summary>
    Public Function DatosVentasExcentas(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal CajaDesde As Integer, ByVal CajaHasta As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_VentasExcentas")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@CajaDesde", SqlDbType.Int).Value = CajaDesde
        cmmd.Parameters.Add("@CajaHasta", SqlDbType.Int).Value = CajaHasta
        cmmd.Parameters.Add("@FechaDesde", SqlDbType.Char, 10).Value = FechaDesde
        cmmd.Parameters.Add("@FechaHasta", SqlDbType.Char, 10).Value = FechaHasta

        AbrirConexion(cnn)

        DatosVentasExcentas = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Lacks the Datos prefix and the Numero of DatosNumeroVentasCanceladas and calls a different
    ''' procedure, sp_VentasCanceladas. Both take the same range parameters, so choose between them
    ''' by the procedure they run, not by name.
    ''' </summary>
    Public Function VentasCanceladas(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal CajaDesde As Integer, ByVal CajaHasta As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_VentasCanceladas")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@CajaDesde", SqlDbType.Int).Value = CajaDesde
        cmmd.Parameters.Add("@CajaHasta", SqlDbType.Int).Value = CajaHasta
        cmmd.Parameters.Add("@FechaDesde", SqlDbType.Char, 10).Value = FechaDesde
        cmmd.Parameters.Add("@FechaHasta", SqlDbType.Char, 10).Value = FechaHasta

        AbrirConexion(cnn)

        VentasCanceladas = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' Range query sent to sp_DatosDesgloceConsolidado, with the same parameter names and types as
    ''' the other range reports.
    ''' </summary>
    Public Function DatosDesgloceConsolidado(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal CajaDesde As Integer, ByVal CajaHasta As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_DatosDesgloceConsolidado")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@CajaDesde", SqlDbType.Int).Value = CajaDesde
        cmmd.Parameters.Add("@CajaHasta", SqlDbType.Int).Value = CajaHasta
        cmmd.Parameters.Add("@FechaDesde", SqlDbType.Char, 10).Value = FechaDesde
        cmmd.Parameters.Add("@FechaHasta", SqlDbType.Char, 10).Value = FechaHasta

        AbrirConexion(cnn)

        DatosDesgloceConsolidado = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' The procedure it calls, sp_SumasConsolidadoDesgloce, reverses the word order of the method's
    ''' name, so a search for one name will not find the other.
    ''' </summary>
    Public Function DatosSumasConsolidado(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal CajaDesde As Integer, ByVal CajaHasta As Integer, ByVal FechaDesde As String, ByVal FechaHasta As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmmd As New SqlCommand

        cnn = Nothing
        cmmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmmd, "sp_SumasConsolidadoDesgloce")
        cmmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmmd.Parameters.Add("@CajaDesde", SqlDbType.Int).Value = CajaDesde
        cmmd.Parameters.Add("@CajaHasta", SqlDbType.Int).Value = CajaHasta
        cmmd.Parameters.Add("@FechaDesde", SqlDbType.Char, 10).Value = FechaDesde
        cmmd.Parameters.Add("@FechaHasta", SqlDbType.Char, 10).Value = FechaHasta

        AbrirConexion(cnn)

        ' As elsewhere, the caller must close this reader to release its connection, even when it
        ' reads no rows.
        DatosSumasConsolidado = cmmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
