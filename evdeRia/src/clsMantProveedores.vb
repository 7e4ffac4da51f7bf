' Supplier data access against SQL Server: each public method copies its first two arguments into
' the shared BaseDeDatos and Server values, obtains a connection and a command through
' PrepararConexion and PrepararComandoPA, adds that stored procedure's typed parameters, opens the
' connection and returns a data reader. The steps must run in that order, because parameters can
' only be added to the command PrepararComandoPA produces. Apart from
' ConsultaProveedoresPorNumero, which hands off to EjecutarLector, every method executes with
' CommandBehavior.CloseConnection, so each connection stays open until the caller closes the
' returned reader. GrabarProveedor, RegrabarProveedor and ProveedoresSeleccionPorNombre pass their
' values through oProcGenerales.ValidaNulosCampoA or ValidaNulosCampoN before binding them.
Imports System.Data
Imports System.Object
Imports System.Data.SqlClient

''' <summary>
''' The class holds no fields of its own, and each method builds its own connection and command. The
''' only state carried between calls is BaseDeDatos and Server, which are not declared in this class
''' and are overwritten on every call.
''' </summary>
Public Class clsMantProveedores
    ''' <summary>
    ''' Lists suppliers through sp_ProveedoresPorNumero with no parameters. Unlike the other
    ''' methods, it passes the command to EjecutarLector instead of calling ExecuteReader itself, so
    ''' how its connection gets closed depends on that routine.
    ''' </summary>
    Public Function ConsultaProveedoresPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim cnnConsulta As New SqlClient.SqlConnection
        Dim cmdConsulta As New SqlClient.SqlCommand

        ' Both variables are reset to Nothing right after construction. The connection and command
        ' used below are therefore the objects PrepararConexion and PrepararComandoPA leave in
        ' these variables, not the ones created by New.
        cnnConsulta = Nothing
        cmdConsulta = Nothing

        ' These assignments run before PrepararConexion on every call, so the target is whatever
        ' database and server the caller passed this time. The values stay set after the method
        ' returns.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnConsulta)
        PrepararComandoPA(cnnConsulta, cmdConsulta, "sp_ProveedoresPorNumero")
        AbrirConexion(cnnConsulta)
        Return EjecutarLector(cmdConsulta)
    End Function

    ''' <summary>
    ''' Follows the same sequence as ConsultaProveedoresPorNumero but with sp_ProveedoresPorNombre,
    ''' and it also sends no parameters.
    ''' </summary>
    Public Function ConsultaProveedoresPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim cnnConsulta As New SqlClient.SqlConnection
        Dim cmdConsulta As New SqlClient.SqlCommand

        cnnConsulta = Nothing
        cmdConsulta = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnConsulta)
        PrepararComandoPA(cnnConsulta, cmdConsulta, "sp_ProveedoresPorNombre")
        AbrirConexion(cnnConsulta)
        ' CloseConnection ties the connection's lifetime to the reader. The caller must close or
        ' dispose the returned reader, or the connection stays open.
        Return cmdConsulta.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Filters suppliers by company through sp_ProveedoresPorEmpresa.
    ''' </summary>
    Public Function ConsultaProveedoresPorEmpresa(ByVal BdD As String, ByVal Srvr As String, ByVal Empresa As String) As SqlClient.SqlDataReader
        Dim cnnConsulta As New SqlClient.SqlConnection
        Dim cmdConsulta As New SqlClient.SqlCommand

        cnnConsulta = Nothing
        cmdConsulta = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnConsulta)
        PrepararComandoPA(cnnConsulta, cmdConsulta, "sp_ProveedoresPorEmpresa")
        ' Here @Empresa is declared as fixed-length NChar(100), while both write methods declare
        ' it as NVarChar(100). The argument is bound as given, without the ValidaNulosCampo step.
        cmdConsulta.Parameters.Add("@Empresa", SqlDbType.NChar, 100).Value = Empresa
        AbrirConexion(cnnConsulta)
        Return cmdConsulta.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Returns the record of one supplier number from sp_DatosProveedor.
    ''' </summary>
    Public Function ConsultaDatosProveedores(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer) As SqlClient.SqlDataReader
        Dim cnnConsulta As New SqlClient.SqlConnection
        Dim cmdConsulta As New SqlClient.SqlCommand

        cnnConsulta = Nothing
        cmdConsulta = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnConsulta)
        PrepararComandoPA(cnnConsulta, cmdConsulta, "sp_DatosProveedor")
        ' The number is bound as Int, so any Integer argument fits without conversion.
        cmdConsulta.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        AbrirConexion(cnnConsulta)
        Return cmdConsulta.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Looks up a supplier by RFC through sp_ProveedorPorRFC.
    ''' </summary>
    Public Function ProveedorPorRFC(ByVal BdD As String, ByVal Srvr As String, ByVal RFC As String) As SqlClient.SqlDataReader
        Dim cnnConsulta As New SqlClient.SqlConnection
        Dim cmdConsulta As New SqlClient.SqlCommand

        cnnConsulta = Nothing
        cmdConsulta = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnConsulta)
        PrepararComandoPA(cnnConsulta, cmdConsulta, "sp_ProveedorPorRFC")
        ' With NVarChar and a size of 15, SqlClient sends at most 15 characters. A 17-character
        ' input is cut to its first 15 before the lookup runs.
        cmdConsulta.Parameters.Add("@RFC", SqlDbType.NVarChar, 15).Value = RFC
        AbrirConexion(cnnConsulta)
        Return cmdConsulta.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Searches suppliers by a text string through sp_ProveedoresPorNombre2. Nombre is typed
    ''' Object, so callers can pass DBNull or any other value.
    ''' </summary>
    Public Function ProveedoresSeleccionPorNombre(ByVal BdD As String, ByVal Srvr As String, ByVal Nombre As Object) As SqlClient.SqlDataReader
        Dim cnnConsulta As New SqlClient.SqlConnection
        Dim cmdConsulta As New SqlClient.SqlCommand

        cnnConsulta = Nothing
        cmdConsulta = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnConsulta)
        PrepararComandoPA(cnnConsulta, cmdConsulta, "sp_ProveedoresPorNombre2")
        ' The search text goes through ValidaNulosCampoA with True and is then bound as
        ' non-Unicode Char(100), unlike the Unicode NVarChar fields the write methods use.
        cmdConsulta.Parameters.Add("@CadenaDeBusqueda", SqlDbType.Char, 100).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)
        AbrirConexion(cnnConsulta)
        Return cmdConsulta.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Inserts a supplier through sp_GrabarProveedor, sending each column as its own typed
    ''' parameter, and returns a reader over whatever the procedure selects. Parameter names and
    ''' types must match the procedure.
    ''' </summary>
    Public Function GrabarProveedor(ByVal BdD As String, ByVal Srvr As String, ByVal Empresa As Object, ByVal Nombre As String, ByVal RFC As Object, ByVal Calle As String,
                                    ByVal NoExterior As Object, ByVal NoInterior As Object, ByVal Pais As Object, ByVal Estado As Object,
                                    ByVal Municipio As Object, ByVal Colonia As String, ByVal Localidad As Object, ByVal Referencia As Object, ByVal CodigoPostal As Object,
                                    ByVal PaginaWeb As Object, ByVal eMail As Object, ByVal Telefono1 As Object, ByVal Telefono2 As Object, ByVal Movil As String,
                                    ByVal Fax As Object, ByVal CondicionDelCredito As Object, ByVal PlazoDelCredito As Object, ByVal PeriodoDeTiempo As Object, ByVal UltimaCompra As Object,
                                    ByVal Banco As Object, ByVal NumeroDeCuenta As Object, ByVal ClabeBancaria As Object, ByVal Bitacora As Object, ByVal Activo As Boolean,
                                    ByVal Usuario As String, ByVal FechaDeActualizacion As Object) As SqlClient.SqlDataReader
        Dim cnnConsulta As New SqlClient.SqlConnection
        Dim cmdConsulta As New SqlClient.SqlCommand

        cnnConsulta = Nothing
        cmdConsulta = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnConsulta)
        PrepararComandoPA(cnnConsulta, cmdConsulta, "sp_GrabarProveedor")

        ' The method takes no supplier number, so @Proveedor is always sent as 0.
        cmdConsulta.Parameters.Add("@Proveedor", SqlDbType.Int).Value = 0
        ' Unlike the text fields around it, @Empresa is prepared with ValidaNulosCampoN, the
        ' variant used for the numeric fields further down.
        cmdConsulta.Parameters.Add("@Empresa", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoN(Empresa, True)
        cmdConsulta.Parameters.Add("@Nombre", SqlDbType.NVarChar, 60).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)
        cmdConsulta.Parameters.Add("@RFC", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RFC, True)
        cmdConsulta.Parameters.Add("@Calle", SqlDbType.NVarChar, 60).Value = oProcGenerales.ValidaNulosCampoA(Calle, True)
        cmdConsulta.Parameters.Add("@NoExterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(NoExterior, True)
        cmdConsulta.Parameters.Add("@NoInterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(NoInterior, True)
        ' Pais and Estado accept two characters and Municipio accepts three. Longer values are
        ' cut, so a three-letter country value reaches the procedure as only its first two
        ' letters.
        cmdConsulta.Parameters.Add("@Pais", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Pais, True)
        cmdConsulta.Parameters.Add("@Estado", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Estado, True)
        cmdConsulta.Parameters.Add("@Municipio", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Municipio, True)
        cmdConsulta.Parameters.Add("@Colonia", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Colonia, True)
        cmdConsulta.Parameters.Add("@Localidad", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Localidad, True)
        cmdConsulta.Parameters.Add("@Referencia", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Referencia, True)
        ' The postal code is limited to 5 characters, so "123456" is sent as "12345".
        cmdConsulta.Parameters.Add("@CodigoPostal", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(CodigoPostal, True)
        cmdConsulta.Parameters.Add("@PaginaWeb", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(PaginaWeb, True)
        cmdConsulta.Parameters.Add("@eMail", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(eMail, True)
        cmdConsulta.Parameters.Add("@Telefono1", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Telefono1, True)
        cmdConsulta.Parameters.Add("@Telefono2", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Telefono2, True)
        cmdConsulta.Parameters.Add("@Movil", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Movil, True)
        cmdConsulta.Parameters.Add("@Fax", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Fax, True)
        cmdConsulta.Parameters.Add("@CondicionDelCredito", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(CondicionDelCredito, True)
        ' TinyInt maps to a byte holding 0 to 255. A credit term of 300 cannot be converted and
        ' the call throws, while values inside the range pass through unchanged.
        cmdConsulta.Parameters.Add("@PlazoDelCredito", SqlDbType.TinyInt).Value = oProcGenerales.ValidaNulosCampoN(PlazoDelCredito, True)
        cmdConsulta.Parameters.Add("@PeriodoDeTiempo", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(PeriodoDeTiempo, True)
        ' UltimaCompra, and FechaDeActualizacion further down, are sent as 10-character text
        ' rather than as date types. Any characters past the tenth are dropped.
        cmdConsulta.Parameters.Add("@UltimaCompra", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(UltimaCompra, True)
        cmdConsulta.Parameters.Add("@Banco", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Banco, True)
        cmdConsulta.Parameters.Add("@NumeroDeCuenta", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(NumeroDeCuenta, True)
        cmdConsulta.Parameters.Add("@ClabeBancaria", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(ClabeBancaria, True)
        ' Text takes no size here, so the whole log is sent however long it is.
        cmdConsulta.Parameters.Add("@Bitacora", SqlDbType.Text).Value = oProcGenerales.ValidaNulosCampoA(Bitacora, True)
        ' Activo is the only parameter in this method prepared with False as the second argument.
        cmdConsulta.Parameters.Add("@Activo", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(Activo, False)
        cmdConsulta.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Usuario, True)
        cmdConsulta.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaDeActualizacion, True)

        ' The connection is opened only after all 31 parameters have been added to the command.
        AbrirConexion(cnnConsulta)
        Return cmdConsulta.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Updates an existing supplier through sp_RegrabarProveedor. Its parameter list matches
    ''' GrabarProveedor, except that the caller's Proveedor identifies the row and is sent instead
    ''' of 0.
    ''' </summary>
    Public Function RegrabarProveedor(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Empresa As Object, ByVal Nombre As String, ByVal RFC As Object, ByVal Calle As String,
                                    ByVal NoExterior As Object, ByVal NoInterior As Object, ByVal Pais As Object, ByVal Estado As Object,
                                    ByVal Municipio As Object, ByVal Colonia As String, ByVal Localidad As Object, ByVal Referencia As Object, ByVal CodigoPostal As Object,
                                    ByVal PaginaWeb As Object, ByVal eMail As Object, ByVal Telefono1 As Object, ByVal Telefono2 As Object, ByVal Movil As String,
                                    ByVal Fax As Object, ByVal CondicionDelCredito As Object, ByVal PlazoDelCredito As Object, ByVal PeriodoDeTiempo As Object, ByVal UltimaCompra As Object,
                                    ByVal Banco As Object, ByVal NumeroDeCuenta As Object, ByVal ClabeBancaria As Object, ByVal Bitacora As Object, ByVal Activo As Boolean,
                                    ByVal Usuario As String, ByVal FechaDeActualizacion As Object) As SqlClient.SqlDataReader
        Dim cnnConsulta As New SqlClient.SqlConnection
        Dim cmdConsulta As New SqlClient.SqlCommand

        cnnConsulta = Nothing
        cmdConsulta = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnnConsulta)
        PrepararComandoPA(cnnConsulta, cmdConsulta, "sp_RegrabarProveedor")

        ' The supplier number is bound as Int directly, without the ValidaNulosCampo step.
        cmdConsulta.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        cmdConsulta.Parameters.Add("@Empresa", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoN(Empresa, True)
        cmdConsulta.Parameters.Add("@Nombre", SqlDbType.NVarChar, 60).Value = oProcGenerales.ValidaNulosCampoA(Nombre, True)
        cmdConsulta.Parameters.Add("@RFC", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(RFC, True)
        cmdConsulta.Parameters.Add("@Calle", SqlDbType.NVarChar, 60).Value = oProcGenerales.ValidaNulosCampoA(Calle, True)
        cmdConsulta.Parameters.Add("@NoExterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(NoExterior, True)
        cmdConsulta.Parameters.Add("@NoInterior", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(NoInterior, True)
        cmdConsulta.Parameters.Add("@Pais", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Pais, True)
        cmdConsulta.Parameters.Add("@Estado", SqlDbType.NVarChar, 2).Value = oProcGenerales.ValidaNulosCampoA(Estado, True)
        cmdConsulta.Parameters.Add("@Municipio", SqlDbType.NVarChar, 3).Value = oProcGenerales.ValidaNulosCampoA(Municipio, True)
        cmdConsulta.Parameters.Add("@Colonia", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Colonia, True)
        cmdConsulta.Parameters.Add("@Localidad", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Localidad, True)
        cmdConsulta.Parameters.Add("@Referencia", SqlDbType.NVarChar, 254).Value = oProcGenerales.ValidaNulosCampoA(Referencia, True)
        cmdConsulta.Parameters.Add("@CodigoPostal", SqlDbType.NVarChar, 5).Value = oProcGenerales.ValidaNulosCampoA(CodigoPostal, True)
        cmdConsulta.Parameters.Add("@PaginaWeb", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(PaginaWeb, True)
        cmdConsulta.Parameters.Add("@eMail", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(eMail, True)
        cmdConsulta.Parameters.Add("@Telefono1", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Telefono1, True)
        cmdConsulta.Parameters.Add("@Telefono2", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Telefono2, True)
        cmdConsulta.Parameters.Add("@Movil", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Movil, True)
        cmdConsulta.Parameters.Add("@Fax", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Fax, True)
        ' Here CondicionDelCredito is prepared with False as the second argument, whereas
        ' GrabarProveedor passes True for the same field. Keep this in mind before merging the two
        ' methods.
        cmdConsulta.Parameters.Add("@CondicionDelCredito", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(CondicionDelCredito, False)
        cmdConsulta.Parameters.Add("@PlazoDelCredito", SqlDbType.TinyInt).Value = oProcGenerales.ValidaNulosCampoN(PlazoDelCredito, True)
        cmdConsulta.Parameters.Add("@PeriodoDeTiempo", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(PeriodoDeTiempo, True)
        cmdConsulta.Parameters.Add("@UltimaCompra", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(UltimaCompra, True)
        cmdConsulta.Parameters.Add("@Banco", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Banco, True)
        cmdConsulta.Parameters.Add("@NumeroDeCuenta", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(NumeroDeCuenta, True)
        cmdConsulta.Parameters.Add("@ClabeBancaria", SqlDbType.NVarChar, 20).Value = oProcGenerales.ValidaNulosCampoA(ClabeBancaria, True)
        cmdConsulta.Parameters.Add("@Bitacora", SqlDbType.Text).Value = oProcGenerales.ValidaNulosCampoA(Bitacora, True)
        ' As in GrabarProveedor, Activo is prepared with False as the second argument.
        cmdConsulta.Parameters.Add("@Activo", SqlDbType.Bit).Value = oProcGenerales.ValidaNulosCampoN(Activo, False)
        cmdConsulta.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(Usuario, True)
        cmdConsulta.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaDeActualizacion, True)

        AbrirConexion(cnnConsulta)
        Return cmdConsulta.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Replaces only the log text of one supplier through sp_RegrabarProveedorBitacora.
    ''' </summary>
    Public Function RegrabarBitacora(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer, ByVal Bitacora As Object) As SqlClient.SqlDataReader
        Dim cnnConsulta As New SqlClient.SqlConnection
        Dim cmdConsulta As New SqlClient.SqlCommand

        ' Here the shared database and server are set before the variables are reset, the reverse
        ' of the other methods. Either order reaches PrepararConexion with the same values.
        BaseDeDatos = BdD
        Server = Srvr

        cnnConsulta = Nothing
        cmdConsulta = Nothing

        PrepararConexion(cnnConsulta)
        PrepararComandoPA(cnnConsulta, cmdConsulta, "sp_RegrabarProveedorBitacora")

        cmdConsulta.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        ' Bitacora is bound directly. A Nothing value leaves the parameter without a value, so
        ' callers must pass DBNull.Value to send SQL NULL for an empty log.
        cmdConsulta.Parameters.Add("@Bitacora", SqlDbType.Text).Value = Bitacora

        AbrirConexion(cnnConsulta)
        Return cmdConsulta.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Deletes one supplier by number through sp_BorrarProveedor but still returns a reader. The
    ''' caller has to close that reader to release the connection.
    ''' </summary>
    Public Function BorrarProveedor(ByVal BdD As String, ByVal Srvr As String, ByVal Proveedor As Integer) As SqlClient.SqlDataReader
        Dim cnnConsulta As New SqlClient.SqlConnection
        Dim cmdConsulta As New SqlClient.SqlCommand

        BaseDeDatos = BdD
        Server = Srvr

        cnnConsulta = Nothing
        cmdConsulta = Nothing

        PrepararConexion(cnnConsulta)
        PrepararComandoPA(cnnConsulta, cmdConsulta, "sp_BorrarProveedor")

        ' Only the supplier number is sent, bound as Int exactly as the caller gave it.
        cmdConsulta.Parameters.Add("@Proveedor", SqlDbType.Int).Value = Proveedor
        AbrirConexion(cnnConsulta)
        Return cmdConsulta.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
