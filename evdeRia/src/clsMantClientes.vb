' Calls the customer stored procedures: each public function points the shared BaseDeDatos and
' Server values at the requested database and server, builds a connection and stored-procedure
' command with PrepararConexion and PrepararComandoPA, binds typed parameters (most passed through
' the oProcGenerales helpers), opens the connection with AbrirConexion and runs the procedure.
' DSInformacionGeneralCliente alone buffers its results in a DataSet, reading the addenda
' catalogue from the Addendas database and then the balance, data and addendas of one customer
' from BdD. Every other function returns a live SqlDataReader that the caller consumes and closes.
' BaseDeDatos and Server must be assigned before PrepararConexion runs, and the last call leaves
' them pointing at its own database.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports clsProcGenerales
Imports System.Drawing.Printing

''' <summary>
''' Declares no fields of its own, so every function depends only on its arguments and on the shared
''' BaseDeDatos and Server values it overwrites.
''' </summary>
Public Class clsMantClientes

    ''' <summary>
    ''' Returns one DataSet with four tables: Addendas from the Addendas database, then Saldo,
    ''' Cliente and AddendasXCliente from BdD for the given customer. Fill opens and closes each
    ''' connection itself, so no explicit Open is needed. An exception in any query leaves its Using
    ''' block, disposes that connection and propagates, so the caller never gets a partly filled
    ''' DataSet.
    ''' </summary>
    Public Function DSInformacionGeneralCliente(ByVal BdD As String, _
                                                ByVal Srvr As String, _
                                                ByVal Cliente As Integer) As DataSet
        Dim DSReporte As New DataSet
        ' CnReporte is never opened; it only carries the connection string that PrepararConexion
        ' builds, and each Using block copies that string into a fresh connection.
        Dim CnReporte As New SqlClient.SqlConnection

        'Para obtener las Addendas disponibles
        BaseDeDatos = "Addendas"
        ' Server has to be set together with BaseDeDatos before PrepararConexion. The addenda
        ' catalogue is read from the same server as the customer data.
        Server = Srvr
        Call PrepararConexion(CnReporte)
        Using CnAddendas As New SqlClient.SqlConnection(CnReporte.ConnectionString)
            Dim daReporte As New SqlDataAdapter
            Dim cmReporte As New SqlCommand

            cmReporte.Connection = CnAddendas
            cmReporte.CommandType = CommandType.StoredProcedure
            ' Each procedure gets 60 seconds; a slower one makes Fill throw a SqlException.
            cmReporte.CommandTimeout = 60

            cmReporte.CommandText = "spObtenerAddendas"

            daReporte.SelectCommand = cmReporte
            ' spObtenerAddendas is called with no parameters; its rows go to the Addendas table.
            daReporte.Fill(DSReporte, "Addendas")
        End Using

        ' Switches the shared database name back to BdD; without this the three customer queries
        ' would run against the Addendas database.
        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(CnReporte)
        Using CnCliente As New SqlClient.SqlConnection(CnReporte.ConnectionString)
            Dim daReporte As New SqlDataAdapter
            Dim cmReporte As New SqlCommand

            cmReporte.Connection = CnCliente
            cmReporte.CommandType = CommandType.StoredProcedure
            cmReporte.CommandTimeout = 60

            cmReporte.CommandText = "sp_SaldoEnCreditoPorCliente"
            ' This single @Cliente parameter stays on the command while only CommandText changes,
            ' so all three procedures below get the same customer number and each must accept
            ' @Cliente.
            cmReporte.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente

            daReporte.SelectCommand = cmReporte
            daReporte.Fill(DSReporte, "Saldo")

            cmReporte.CommandText = "sp_DatosCliente"
            ' SelectCommand already refers to cmReporte, so the new CommandText alone decides
            ' which procedure the next Fill runs.
            daReporte.SelectCommand = cmReporte
            daReporte.Fill(DSReporte, "Cliente")

            cmReporte.CommandText = "sp_AddendasCliente"
            daReporte.SelectCommand = cmReporte
            daReporte.Fill(DSReporte, "AddendasXCliente")
        End Using
        ' The returned DataSet is detached: both connections were closed when their Using blocks
        ' ended, and BaseDeDatos is left at BdD.
        Return DSReporte
    End Function

    ''' <summary>
    ''' Streams the rows of sp_DatosCliente for one customer. This is the same procedure that
    ''' DSInformacionGeneralCliente loads into its Cliente table, but here the rows are not
    ''' buffered.
    ''' </summary>
    Public Function ConsultaDatosClientes(ByVal BdD As String, _
                                          ByVal Srvr As String, _
                                          ByVal Cliente As Integer) As SqlDataReader

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        ' The objects just created are dropped, so the Parameters.Add and ExecuteReader calls
        ' below rely on PrepararConexion and PrepararComandoPA placing the real connection and
        ' command in Cn and Cmd. Every function below repeats this pattern.
        Cn = Nothing : Cmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_DatosCliente")

        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente

        ' The connection must be open before ExecuteReader, and it stays open while the caller
        ' still holds the reader.
        Call AbrirConexion(Cn)
        ' ExecuteReader is called with CommandBehavior.CloseConnection, so closing the returned
        ' reader also closes Cn. Every other reader-returning method in this class but
        ' RegistrarPeriodoDePrueba follows the same pattern.
        ConsultaDatosClientes = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Looks up a customer by RFC through sp_ClientePorRFC and returns its rows as a reader.
    ''' </summary>
    Public Function ClientePorRFC(ByVal BdD As String, _
                                  ByVal Srvr As String, _
                                  ByVal RFC As String) As SqlDataReader

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_ClientePorRFC")

        ' RFC is bound as is, without the helpers, as NVarChar(15). A longer string is cut to 15
        ' characters when sent, and Nothing leaves @RFC without a value instead of sending NULL.
        Cmd.Parameters.Add("@RFC", SqlDbType.NVarChar, 15).Value = RFC

        Call AbrirConexion(Cn)
        ClientePorRFC = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Returns the customers that sp_ClientesSeleccionPorNombre2 matches against the search text.
    ''' Nombre is typed Object, so a DBNull can be passed through to the helper.
    ''' </summary>
    Public Function ClientesSeleccionPorNombre(ByVal BdD As String, _
                                               ByVal Srvr As String, _
                                               ByVal Nombre As Object) As SqlDataReader

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_ClientesPorNombre2")

        ' @CadenaDeBusqueda is fixed-length, non-Unicode Char(100). A shorter text reaches the
        ' procedure padded with trailing spaces, and a longer one is cut to 100 characters.
        Cmd.Parameters.Add("@CadenaDeBusqueda", SqlDbType.Char, 100).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)

        Call AbrirConexion(Cn)
        ClientesSeleccionPorNombre = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends a trial-period registration (name, phone, mobile, first e-mail) to
    ''' sp_RegistrarClientePeriodoDePrueba and returns its result as a reader.
    ''' </summary>
    Public Function RegistrarPeriodoDePrueba(ByVal BdD As String, _
                                             ByVal Srvr As String, _
                                             ByVal Nombre As String, _
                                             ByVal Telefono As String, _
                                             ByVal Movil As String, _
                                             ByVal email1 As Object) As SqlDataReader

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_RegistrarClientePeriodoDePrueba")

        ' Each value goes through ValidaNulosCampoA with True and is cut to its declared size when
        ' sent: 254 characters for the name, 15 for each phone and 150 for the e-mail.
        Cmd.Parameters.Add("@Nombre", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)
        Cmd.Parameters.Add("@Telefono", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Telefono, True)
        Cmd.Parameters.Add("@Movil", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Movil, True)
        Cmd.Parameters.Add("@email1", SqlDbType.NVarChar, 150).Value = oProcGenerales.ValidaNulosCampoA(email1, True)

        Call AbrirConexion(Cn)
        RegistrarPeriodoDePrueba = Cmd.ExecuteReader
    End Function

    Public Function GrabarCliente(ByVal BdD As String, _
                                ByVal Srvr As String, _
                                ByVal RFC As Object, _
                                ByVal Nombre As String, _
                                ByVal RegimenDeCapital As Object, _
                                ByVal GrupoOEmpresa As Object, _
                                ByVal Calle As String, _
                                ByVal NoExterior As Object, _
                                ByVal NoInterior As Object, _
                                ByVal Colonia As String, _
                                ByVal Localidad As Object, _
                                ByVal Referencia As Object, _
                                ByVal Municipio As String, _
                                ByVal Estado As String, _
                                ByVal Pais As String, _
                                ByVal CodigoPostal As Object, _
                                ByVal Telefono As String, _
                                ByVal Movil As String, _
                                ByVal email1 As Object, _
                                ByVal email2 As Object, _
                                ByVal LimiteDeCredito As Decimal, _
                                ByVal ListaDePreciosAsignada As Object, _
                                ByVal Activo As Boolean, _
                                ByVal PuntosAcumulados As Decimal, _
                                ByVal Host As Boolean, _
                                ByVal ClienteInvitado As Boolean, _
                                ByVal ClienteHost As Object, _
                                ByVal EnviarPDF As Boolean, _
                                ByVal EnviarXML As Boolean, _
                                ByVal FacturarModoPrueba As Integer, _
                                ByVal NumRegIdTrib As Object, _
                                ByVal RfcEmisorCtaOrd As Object, _
                                ByVal NomBancoOrdExt As Object, _
                                ByVal ClaveRegimenFiscal As Object, _
                                ByVal RegimenFiscal As Object, _
                                ByVal UsuarioARegrabar As String, _
                                ByVal FechaDeActualizacion As Object) As SqlDataReader

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_GrabarCliente")

        ' The helper flag is False for every Decimal, Boolean and Integer argument and for
        ' CodigoPostal. It is True for every other String and Object argument.
        Cmd.Parameters.Add("@RFC", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RFC, True)
        Cmd.Parameters.Add("@Nombre", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)
        Cmd.Parameters.Add("@RegimenDeCapital", SqlDbType.NVarChar, 30).Value = oProcGenerales.ValidaNulosCampoA(RegimenDeCapital, True)
        ' GrupoOEmpresa is sent under the name @Empresa as an Int, so whatever the helper returns
        ' must convert to an integer when ExecuteReader runs.
        Cmd.Parameters.Add("@Empresa", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(GrupoOEmpresa, True)
        Cmd.Parameters.Add("@Calle", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Calle, True)
        Cmd.Parameters.Add("@NoExterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(NoExterior, True)
        Cmd.Parameters.Add("@NoInterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(NoInterior, True)
        Cmd.Parameters.Add("@Colonia", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Colonia, True)
        Cmd.Parameters.Add("@Localidad", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Localidad, True)
        Cmd.Parameters.Add("@Referencia", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Referencia, True)
        Cmd.Parameters.Add("@Municipio", SqlDbType.NVarChar, 60).Value = oProcGenerales.ValidaNulosCampoA(Municipio, True)
        Cmd.Parameters.Add("@Estado", SqlDbType.NVarChar, 40).Value = oProcGenerales.ValidaNulosCampoA(Estado, True)
        Cmd.Parameters.Add("@Pais", SqlDbType.NVarChar, 60).Value = oProcGenerales.ValidaNulosCampoA(Pais, True)
        ' CodigoPostal goes through the numeric helper ValidaNulosCampoN, yet the parameter is
        ' NVarChar(5), so the result is sent as text of at most five characters.
        Cmd.Parameters.Add("@CodigoPostal", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoN(CodigoPostal, False)
        Cmd.Parameters.Add("@Telefono", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Telefono, True)
        Cmd.Parameters.Add("@Movil", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Movil, True)
        Cmd.Parameters.Add("@email1", SqlDbType.NVarChar, 150).Value = oProcGenerales.ValidaNulosCampoA(email1, True)
        Cmd.Parameters.Add("@email2", SqlDbType.NVarChar, 150).Value = oProcGenerales.ValidaNulosCampoA(email2, True)
        ' The Decimal amounts for @LimiteDeCredito and @PuntosAcumulados are bound as Float, which
        ' is double precision, so a value such as 0.1 is stored as its nearest binary
        ' approximation.
        Cmd.Parameters.Add("@LimiteDeCredito", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(LimiteDeCredito, False)
        Cmd.Parameters.Add("@ListaDePreciosAsignada", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ListaDePreciosAsignada, True)
        Cmd.Parameters.Add("@Activo", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(Activo, False)
        Cmd.Parameters.Add("@PuntosAcumulados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PuntosAcumulados, False)
        Cmd.Parameters.Add("@Host", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(Host, False)
        Cmd.Parameters.Add("@ClienteInvitado", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(ClienteInvitado, False)
        Cmd.Parameters.Add("@ClienteHost", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ClienteHost, True)
        Cmd.Parameters.Add("@EnviarPDF", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(EnviarPDF, False)
        Cmd.Parameters.Add("@EnviarXML", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(EnviarXML, False)
        Cmd.Parameters.Add("@FacturarModoPrueba", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(FacturarModoPrueba, False)
        Cmd.Parameters.Add("@NumRegIdTrib", SqlDbType.NVarChar, 40).Value = oProcGenerales.ValidaNulosCampoA(NumRegIdTrib, True)
        ' This RFC field is limited to 13 characters, while the customer's own @RFC above allows
        ' 15.
        Cmd.Parameters.Add("@RfcEmisorCtaOrd", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcEmisorCtaOrd, True)
        Cmd.Parameters.Add("@NomBancoOrdExt", SqlDbType.NVarChar, 300).Value = oProcGenerales.ValidaNulosCampoA(NomBancoOrdExt, True)
        Cmd.Parameters.Add("@ClaveRegimenFiscal", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ClaveRegimenFiscal, True)
        Cmd.Parameters.Add("@RegimenFiscal", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(RegimenFiscal, True)

        Cmd.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(UsuarioARegrabar, True)
        ' The date is sent as text in NVarChar(10): the caller must format it, and any character
        ' past the tenth is cut off.
        Cmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaDeActualizacion, True)

        Call AbrirConexion(Cn)
        GrabarCliente = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function RegrabarDatosCliente(ByVal BdD As String, _
                                ByVal Srvr As String, _
                                ByVal Cliente As Integer, _
                                ByVal RFC As Object, _
                                ByVal Nombre As String, _
                                ByVal GrupoOEmpresa As Object, _
                                ByVal Calle As String, _
                                ByVal NoExterior As Object, _
                                ByVal NoInterior As Object, _
                                ByVal Colonia As String, _
                                ByVal Localidad As Object, _
                                ByVal Referencia As Object, _
                                ByVal Municipio As String, _
                                ByVal Estado As String, _
                                ByVal Pais As String, _
                                ByVal CodigoPostal As Object, _
                                ByVal Telefono As String, _
                                ByVal Movil As String, _
                                ByVal email1 As Object, _
                                ByVal email2 As Object, _
                                ByVal LimiteDeCredito As Decimal, _
                                ByVal ListaDePreciosAsignada As Object, _
                                ByVal Activo As Boolean, _
                                ByVal PuntosAcumulados As Decimal, _
                                ByVal Host As Boolean, _
                                ByVal ClienteInvitado As Boolean, _
                                ByVal ClienteHost As Object, _
                                ByVal EnviarPDF As Boolean, _
                                ByVal EnviarXML As Boolean, _
                                ByVal FacturarModoPrueba As Integer, _
                                ByVal NumRegIdTrib As Object, _
                                ByVal RfcEmisorCtaOrd As Object, _
                                ByVal NomBancoOrdExt As Object, _
                                ByVal ClaveRegimenFiscal As Object, _
                                ByVal RegimenFiscal As Object, _
                                ByVal UsuarioARegrabar As String, _
                                ByVal FechaDeActualizacion As Object) As SqlDataReader

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_RegrabarCliente")

        ' Cliente is an Integer and cannot be Nothing, so it is bound directly without a helper.
        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        Cmd.Parameters.Add("@RFC", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RFC, True)
        Cmd.Parameters.Add("@Nombre", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)
        Cmd.Parameters.Add("@Empresa", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(GrupoOEmpresa, True)
        Cmd.Parameters.Add("@Calle", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Calle, True)
        Cmd.Parameters.Add("@NoExterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(NoExterior, True)
        Cmd.Parameters.Add("@NoInterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(NoInterior, True)
        Cmd.Parameters.Add("@Colonia", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Colonia, True)
        Cmd.Parameters.Add("@Localidad", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Localidad, True)
        Cmd.Parameters.Add("@Referencia", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Referencia, True)
        Cmd.Parameters.Add("@Municipio", SqlDbType.NVarChar, 60).Value = oProcGenerales.ValidaNulosCampoA(Municipio, True)
        Cmd.Parameters.Add("@Estado", SqlDbType.NVarChar, 40).Value = oProcGenerales.ValidaNulosCampoA(Estado, True)
        Cmd.Parameters.Add("@Pais", SqlDbType.NVarChar, 60).Value = oProcGenerales.ValidaNulosCampoA(Pais, True)
        Cmd.Parameters.Add("@CodigoPostal", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoN(CodigoPostal, False)
        Cmd.Parameters.Add("@Telefono", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Telefono, True)
        Cmd.Parameters.Add("@Movil", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Movil, True)
        Cmd.Parameters.Add("@email1", SqlDbType.NVarChar, 150).Value = oProcGenerales.ValidaNulosCampoA(email1, True)
        Cmd.Parameters.Add("@email2", SqlDbType.NVarChar, 150).Value = oProcGenerales.ValidaNulosCampoA(email2, True)
        Cmd.Parameters.Add("@LimiteDeCredito", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(LimiteDeCredito, False)
        Cmd.Parameters.Add("@ListaDePreciosAsignada", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ListaDePreciosAsignada, True)
        Cmd.Parameters.Add("@Activo", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(Activo, False)
        Cmd.Parameters.Add("@PuntosAcumulados", SqlDbType.Float).Value = oProcGenerales.ValidaNulosCampoN(PuntosAcumulados, False)
        Cmd.Parameters.Add("@Host", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(Host, False)
        Cmd.Parameters.Add("@ClienteInvitado", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(ClienteInvitado, False)
        Cmd.Parameters.Add("@ClienteHost", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ClienteHost, True)
        Cmd.Parameters.Add("@EnviarPDF", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(EnviarPDF, False)
        Cmd.Parameters.Add("@EnviarXML", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(EnviarXML, False)
        Cmd.Parameters.Add("@FacturarModoPrueba", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(FacturarModoPrueba, False)
        Cmd.Parameters.Add("@NumRegIdTrib", SqlDbType.NVarChar, 40).Value = oProcGenerales.ValidaNulosCampoA(NumRegIdTrib, True)
        Cmd.Parameters.Add("@RfcEmisorCtaOrd", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RfcEmisorCtaOrd, True)
        Cmd.Parameters.Add("@NomBancoOrdExt", SqlDbType.NVarChar, 300).Value = oProcGenerales.ValidaNulosCampoA(NomBancoOrdExt, True)
        Cmd.Parameters.Add("@ClaveRegimenFiscal", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(ClaveRegimenFiscal, True)
        Cmd.Parameters.Add("@RegimenFiscal", SqlDbType.NVarChar, 1000).Value = oProcGenerales.ValidaNulosCampoA(RegimenFiscal, True)

        Cmd.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(UsuarioARegrabar, True)
        Cmd.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaDeActualizacion, True)

        Call AbrirConexion(Cn)
        RegrabarDatosCliente = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Stores one customer's photo and its file extension through sp_RegrabarClienteFotografia.
    ''' </summary>
    Public Function RegrabarFotografia(ByVal BdD As String, _
                                       ByVal Srvr As String, _
                                       ByVal Cliente As Integer, _
                                       ByVal Fotografia As Object, _
                                       ByVal ExtensionDeLaFoto As Object) As SqlDataReader

        ' Here BaseDeDatos and Server are assigned before the objects are declared. Only their
        ' order relative to PrepararConexion matters.
        BaseDeDatos = BdD
        Server = Srvr

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_RegrabarClienteFotografia")

        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' Fotografia is bound unchanged as Image. Pass a byte array, or DBNull.Value to store
        ' NULL; Nothing leaves @Fotografia without a value.
        Cmd.Parameters.Add("@Fotografia", SqlDbType.Image).Value = Fotografia
        ' NVarChar(4) fits an extension such as ".jpg"; ".jpeg" would be cut to ".jpe".
        Cmd.Parameters.Add("@ExtensionDeLaFoto", SqlDbType.NVarChar, 4).Value = oProcGenerales.ValidaNulosCampoA(ExtensionDeLaFoto, True)

        Call AbrirConexion(Cn)
        RegrabarFotografia = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Replaces the log text kept for one customer through sp_RegrabarClienteBitacora.
    ''' </summary>
    Public Function RegrabarBitacora(ByVal BdD As String, _
                                 ByVal Srvr As String, _
                                 ByVal Cliente As Integer, _
                                 ByVal Bitacora As Object) As SqlDataReader

        BaseDeDatos = BdD
        Server = Srvr

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_RegrabarClienteBitacora")

        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' Bitacora is sent unchanged as Text, so long text passes whole. As with the photo,
        ' DBNull.Value sends NULL, while Nothing leaves @Bitacora unset.
        Cmd.Parameters.Add("@Bitacora", SqlDbType.Text).Value = Bitacora

        Call AbrirConexion(Cn)
        RegrabarBitacora = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Calls sp_BorrarCliente for one customer number. Anything the procedure selects reaches the
    ''' caller through the reader, and a server error surfaces as a SqlException from ExecuteReader.
    ''' </summary>
    Public Function BorrarCliente(ByVal BdD As String, _
                          ByVal Srvr As String, _
                          ByVal Cliente As Integer) As SqlDataReader

        BaseDeDatos = BdD
        Server = Srvr

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        'Codigo SQL
        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_BorrarCliente")

        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente

        Call AbrirConexion(Cn)
        BorrarCliente = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Runs sp_ActualizaClienteHost with the customer number as its only parameter.
    ''' </summary>
    Public Function ActualizarClienteHost(ByVal BdD As String, _
                                      ByVal Srvr As String, _
                                      ByVal Cliente As Integer) As SqlDataReader

        BaseDeDatos = BdD
        Server = Srvr

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_ActualizaClienteHost")

        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente

        Call AbrirConexion(Cn)
        ActualizarClienteHost = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends two point amounts and a movement type for one customer to
    ''' sp_ActualizaPuntosAcumulados.
    ''' </summary>
    Public Function ActualizaPuntosAcumulados(ByVal BdD As String, _
                                      ByVal Srvr As String, _
                                      ByVal Cliente As Integer, _
                                      ByVal PuntosPorVentaC As Decimal, _
                                      ByVal PuntosPorVentaH As Decimal, _
                                      ByVal TipoDeMovimiento As String) As SqlDataReader

        BaseDeDatos = BdD
        Server = Srvr

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_ActualizaPuntosAcumulados")

        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' The two Decimal amounts are bound directly as Float, with no helper, and reach the
        ' procedure as double-precision values.
        Cmd.Parameters.Add("@PuntosPorVentaC", SqlDbType.Float).Value = PuntosPorVentaC
        Cmd.Parameters.Add("@PuntosPorVentaH", SqlDbType.Float).Value = PuntosPorVentaH
        ' @TipoDeMovimiento has size 1, so only the first character of a longer string is sent.
        Cmd.Parameters.Add("@TipoDeMovimiento", SqlDbType.Char, 1).Value = TipoDeMovimiento

        Call AbrirConexion(Cn)
        ActualizaPuntosAcumulados = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sets the CFDI use code for one customer through sp_ActualizaUsoCFDIxCliente.
    ''' </summary>
    Public Function ActualizaUsoCFDIxCliente(ByVal BdD As String, _
                                             ByVal Srvr As String, _
                                             ByVal Cliente As Integer, _
                                             ByVal UsoCFDI As String) As SqlDataReader

        BaseDeDatos = BdD
        Server = Srvr

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_ActualizaUsoCFDIxCliente")

        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente
        ' Char(4) holds the CFDI 4.0 codes (CP01); it pads a shorter code with spaces. Nothing
        ' leaves @UsoCFDI out of the call.
        Cmd.Parameters.Add("@UsoCFDI", SqlDbType.Char, 4).Value = UsoCFDI

        Call AbrirConexion(Cn)
        ActualizaUsoCFDIxCliente = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Takes no customer filter: sp_TelefonosDeClientes is called with no parameters, and the
    ''' reader carries every row it returns.
    ''' </summary>
    Public Function TelefonosDeClientes(ByVal BdD As String, _
                                        ByVal Srvr As String) As SqlDataReader

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_TelefonosDeClientes")

        Call AbrirConexion(Cn)
        TelefonosDeClientes = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Removes one financial account of a customer, identified by Cliente and Registro, through
    ''' sp_BorrarCuentaFinanciera.
    ''' </summary>
    Public Function BorrarCuentaFinanciera(ByVal BdD As String, _
                                           ByVal Srvr As String, _
                                           ByVal Cliente As Integer, _
                                           ByVal Registro As Integer) As SqlDataReader
        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_BorrarCuentaFinanciera")

        ' Both Integer arguments go through ValidaNulosCampoN with True. The customer functions
        ' above bind their Integers directly or with False.
        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Cliente, True)
        Cmd.Parameters.Add("@Registro", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Registro, True)

        Call AbrirConexion(Cn)
        BorrarCuentaFinanciera = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Returns a reader over the financial accounts of one customer from
    ''' sp_ConsultaCuentasFinancieras.
    ''' </summary>
    Public Function ConsultaCuentasFinancieras(ByVal BdD As String, _
                                      ByVal Srvr As String, _
                                      ByVal Cliente As Integer) As SqlDataReader
        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_ConsultaCuentasFinancieras")

        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Cliente, True)

        Call AbrirConexion(Cn)
        ConsultaCuentasFinancieras = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Works like ConsultaCuentasFinancieras but narrows the result to one bank code.
    ''' </summary>
    Public Function ConsultaCuentasFinancierasXBanco(ByVal BdD As String, _
                                      ByVal Srvr As String, _
                                      ByVal Cliente As Integer, _
                                      ByVal Banco As String) As SqlDataReader
        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_ConsultaCuentasFinancierasXBanco")

        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Cliente, True)
        ' @Banco is fixed-length NChar(3), so a one- or two-character code arrives padded with
        ' spaces to three. GrabarCuentaFinanciera sends the same code as NVarChar(3), without
        ' padding.
        Cmd.Parameters.Add("@Banco", SqlDbType.NChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Banco, True)

        Call AbrirConexion(Cn)
        ConsultaCuentasFinancierasXBanco = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Sends one bank account of a customer (bank code, RFC and account number) to
    ''' sp_GrabarCuentaFinanciera.
    ''' </summary>
    Public Function GrabarCuentaFinanciera(ByVal BdD As String, _
                                           ByVal Srvr As String, _
                                           ByVal Cliente As Integer, _
                                           ByVal Banco As String, _
                                           ByVal RFC As Object, _
                                           ByVal Cuenta As String) As SqlDataReader

        Dim Cn As New SqlClient.SqlConnection
        Dim Cmd As New SqlClient.SqlCommand

        Cn = Nothing : Cmd = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        Call PrepararConexion(Cn)
        Call PrepararComandoPA(Cn, Cmd, "sp_GrabarCuentaFinanciera")

        Cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Cliente, True)
        Cmd.Parameters.Add("@Banco", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Banco, True)
        ' The account holder's RFC is limited to 13 characters here, against 15 for the customer's
        ' own RFC.
        Cmd.Parameters.Add("@RFC", SqlDbType.NVarChar, 13).Value = oProcGenerales.ValidaNulosCampoA(RFC, True)
        ' The account number is sent as text of up to 50 characters, so leading zeros are kept as
        ' entered.
        Cmd.Parameters.Add("@Cuenta", SqlDbType.NVarChar, 50).Value = oProcGenerales.ValidaNulosCampoA(Cuenta, True)

        Call AbrirConexion(Cn)
        GrabarCuentaFinanciera = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
