' Runs SQL Server stored procedures that query and maintain price lists and the prices of products
' on them, with one public function per procedure. Every function follows the same steps: copy the
' database and server arguments into the shared BaseDeDatos and Server values, prepare the
' connection, build the stored-procedure command, add typed parameters, open the connection and
' return a data reader. Most functions open that reader with CommandBehavior.CloseConnection, so
' the caller holds an open connection until it closes the reader. RegrabarPrecioEnLDP instead
' returns what EjecutarLector gives, and returns Nothing when no product is given.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

''' <summary>
''' The class declares no fields of its own; the target database and server live in BaseDeDatos and
''' Server outside it, so after two calls with different servers the values from the later call
''' remain set.
''' </summary>
Public Class clsMantListasDePrecios
    ''' <summary>
    ''' ''REGRESA LAS LISTAS EN LAS CUALES EXISTE EL PRODUCTO
    ''' Campos que regresa
    ''' ListasDePrecio.ListaDePrecios
    ''' Precia.Precio
    ''' </summary>
    Public Function ConsultaListasDePreciosPorProducto(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String, ByVal Todas As Boolean) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        ' Both variables are Nothing from here on; cmm.Parameters is used right after
        ' PrepararComandoPA, so the command actually used is the one that call hands back through
        ' its argument.
        cnn = Nothing
        cmm = Nothing

        ' These are assigned before PrepararConexion, which takes no database or server argument
        ' of its own; the same two assignments open every function in the class.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_ConsultaListasDePreciosPorProducto")

        ' A Char parameter with size 50 sends at most 50 characters, so a longer product key is
        ' cut to its first 50 before reaching the procedure.
        cmm.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto
        cmm.Parameters.Add("@Todas", SqlDbType.Bit).Value = Todas

        ' The connection is opened only after the command and all its parameters are ready, so a
        ' failure while building parameters leaves nothing open.
        AbrirConexion(cnn)

        ' CloseConnection is given, so closing the reader also closes cnn.
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' SoloOpcionesDePrecio is optional; a caller that omits it sends False and gets the unfiltered
    ''' base lists from the procedure's point of view.
    ''' </summary>
    Public Function ConsultaListasDePreciosBase(ByVal BdD As String, ByVal Srvr As String, Optional ByVal SoloOpcionesDePrecio As Boolean = False) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_ConsultaListasDePreciosBase")

        cmm.Parameters.Add("@SoloOpcionesDePrecio", SqlDbType.Int).Value = SoloOpcionesDePrecio

        AbrirConexion(cnn)

        ' The reader keeps the connection open; a caller that stops reading without closing it
        ' leaves that connection in use.
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Takes the same 50-character product key as ConsultaListasDePreciosPorProducto, but adds one
    ''' list number instead of the Todas flag.
    ''' </summary>
    Public Function ConsultaListasDePreciosPorProductoYLista(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String, ByVal ListaDePrecios As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_ConsultaListasDePreciosPorProductoYLista")

        cmm.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto
        cmm.Parameters.Add("@ListaDePrecios", SqlDbType.Int).Value = ListaDePrecios

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' 'CONSULTA UNA SOLA LISTA DE PRECIOS DEFINIDA CON EL NUMERO DE LISTA,
    ''' DEVUELVE DESCRIPCION, PORCENTAJE, SIGNO Y LA COLUMNA PARA ACUTALIZAR CON LISTA EN CASCADA
    ''' </summary>
    ''' <remarks>9 MARZO 2007 AGREGA EL EXCENTO Y ARREGLA VARIABLES SEGUN CAMPOS (PARECE)</remarks>
    Public Function ConsultaListasDePreciosPorLista(ByVal BdD As String, ByVal Srvr As String, ByVal ListaDePrecios As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_ConsultaListasDePreciosPorLista")

        ' The list number is the only filter, so a number with no list simply yields an empty
        ' reader rather than an error from this code.
        cmm.Parameters.Add("@ListaDePrecios", SqlDbType.Int).Value = ListaDePrecios

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' The procedure called here is sp_ListaDePreciosCaracteristicasGenerales, whose name differs
    ''' from the function's; trace it by the procedure name.
    ''' </summary>
    Public Function ConsultaListasDePreciosCaracteristicasGenerales(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_ListaDePreciosCaracteristicasGenerales")

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function AgregarListaDePreciosBase(ByVal BdD As String, ByVal Srvr As String, ByVal Porcentaje As Decimal, ByVal Signo As String, ByVal MostrarComoOpcionDePrecio As Boolean, ByVal CantidadDeProducto As Decimal) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_AgregarListaDePreciosBase")

        cmm.Parameters.Add("@Porcentaje", SqlDbType.Float).Value = Porcentaje
        ' Signo is declared Char with size 1, so only its first character is sent; for example
        ' "+x" arrives as "+".
        cmm.Parameters.Add("@Signo", SqlDbType.Char, 1).Value = Signo
        cmm.Parameters.Add("@MostrarComoOpcionDePrecio", SqlDbType.Bit).Value = MostrarComoOpcionDePrecio
        cmm.Parameters.Add("@CantidadDeProducto", SqlDbType.Float).Value = CantidadDeProducto

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Links a product to a list by product key and list number; the reader returned carries
    ''' whatever the procedure selects after the insert.
    ''' </summary>
    Public Function GrabarProductoYListaDePrecios(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String, ByVal Lista As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_GrabarProductoYListaDePrecios")

        cmm.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto
        cmm.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' '2 NOV 09. SE AGREGA CONTROL DE: @HastaAgotarExistencias, MOTIVO: ALTERNATIVA PARA CONTROL DE EXISTENCIAS
    ''' </summary>
    Public Function RegrabarProductoLDP(ByVal BdD As String, ByVal Srvr As String, ByVal ActualizarEnCascada As Boolean, ByVal AplicarPorcentaje As String, ByVal Producto As String, ByVal Lista As Integer, ByVal PrecioDeVenta As Decimal, ByVal Descuento As Decimal, ByVal ImpuestosRetenidos As Decimal, ByVal ImpuestosTrasladados As Decimal, ByVal AportacionExcenta As Decimal, ByVal HastaAgotarExistencias As Boolean, ByVal VigenciaDesde As String, ByVal VigenciaHasta As String, ByVal ValorEnPuntos As Decimal) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_RegrabarProductoLDP")

        ' ActualizarEnCascada and AplicarPorcentaje travel straight to the procedure;
        ' AplicarPorcentaje, like Signo above, is cut to one character.
        cmm.Parameters.Add("@ActualizarEnCascada", SqlDbType.Bit).Value = ActualizarEnCascada
        cmm.Parameters.Add("@AplicarPorcentaje", SqlDbType.Char, 1).Value = AplicarPorcentaje
        cmm.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto
        cmm.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista
        cmm.Parameters.Add("@PrecioDeVenta", SqlDbType.Float).Value = PrecioDeVenta
        cmm.Parameters.Add("@Descuento", SqlDbType.Float).Value = Descuento
        cmm.Parameters.Add("@ImpuestosRetenidos", SqlDbType.Float).Value = ImpuestosRetenidos
        cmm.Parameters.Add("@ImpuestosTrasladados", SqlDbType.Float).Value = ImpuestosTrasladados
        ' The procedure parameter is named @AportacionLibre while the argument is
        ' AportacionExcenta; renaming the parameter string breaks the binding to the stored
        ' procedure.
        cmm.Parameters.Add("@AportacionLibre", SqlDbType.Float).Value = AportacionExcenta
        cmm.Parameters.Add("@HastaAgotarExistencias", SqlDbType.Bit).Value = HastaAgotarExistencias
        ' The validity dates are sent as the caller's strings in 10-character Char fields; this
        ' code does not check or reformat them.
        cmm.Parameters.Add("@VigenciaDesde", SqlDbType.Char, 10).Value = VigenciaDesde
        cmm.Parameters.Add("@VigenciaHasta", SqlDbType.Char, 10).Value = VigenciaHasta
        ' The update date is taken from the clock here rather than from the caller; the pattern
        ' always yields 10 characters (4 for year, 2 each for month and day, 2 dashes), which fits
        ' the Char(10) size exactly.
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = Format(Now, "yyyy-MM-dd")
        cmm.Parameters.Add("@ValorEnPuntos", SqlDbType.Float).Value = ValorEnPuntos

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Differs from RegrabarProductoLDP in that it sends a difference against the base list and a
    ''' product quantity range, and sends no cascade or percentage flags.
    ''' </summary>
    Public Function RegrabarPrecioEnLDP(ByVal BdD As String, ByVal Srvr As String, ByVal Producto As String,
                                        ByVal Lista As Integer, ByVal DiferenciaEnRelacionAListaBase As Decimal,
                                        ByVal PrecioDeVenta As Decimal, ByVal Descuento As Decimal, ByVal ImpuestosRetenidos As Decimal,
                                        ByVal ImpuestosTrasladados As Decimal, ByVal AportacionExcenta As Decimal,
                                        ByVal HastaAgotarExistencias As Boolean, ByVal VigenciaDesde As String, ByVal VigenciaHasta As String, ByVal ValorEnPuntos As Decimal,
                                        ByVal CantidadInicialDeProductoParaPrecio As Decimal, ByVal CantidadFinalDeProductoParaPrecio As Decimal) As SqlDataReader
        ' The function result starts as Nothing so that skipping the block below returns Nothing;
        ' callers must test for it before reading.
        RegrabarPrecioEnLDP = Nothing

        ' Under the default binary string comparison, any non-empty product passes and an empty
        ' string fails; VB also treats Nothing as an empty string here, so a Nothing product
        ' returns without touching the database.
        If Producto > "" Then
            Dim cnn As New SqlConnection
            Dim cmm As New SqlCommand
            Dim IR As Integer = 0

            cnn = Nothing
            cmm = Nothing

            BaseDeDatos = BdD
            Server = Srvr
            PrepararConexion(cnn)

            PrepararComandoPA(cnn, cmm, "sp_RegrabarPrecioEnLDP")

            cmm.Parameters.Add("@Producto", SqlDbType.Char, 50).Value = Producto
            cmm.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista
            cmm.Parameters.Add("@DiferenciaEnRelacionAListaBase", SqlDbType.Float).Value = DiferenciaEnRelacionAListaBase
            cmm.Parameters.Add("@PrecioDeVenta", SqlDbType.Float).Value = PrecioDeVenta
            cmm.Parameters.Add("@Descuento", SqlDbType.Float).Value = Descuento
            cmm.Parameters.Add("@ImpuestosRetenidos", SqlDbType.Float).Value = ImpuestosRetenidos
            cmm.Parameters.Add("@ImpuestosTrasladados", SqlDbType.Float).Value = ImpuestosTrasladados
            cmm.Parameters.Add("@AportacionLibre", SqlDbType.Float).Value = AportacionExcenta
            cmm.Parameters.Add("@HastaAgotarExistencias", SqlDbType.Bit).Value = HastaAgotarExistencias
            cmm.Parameters.Add("@VigenciaDesde", SqlDbType.Char, 10).Value = VigenciaDesde
            cmm.Parameters.Add("@VigenciaHasta", SqlDbType.Char, 10).Value = VigenciaHasta
            cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.Char, 10).Value = Format(Now, "yyyy-MM-dd")
            cmm.Parameters.Add("@ValorEnPuntos", SqlDbType.Float).Value = ValorEnPuntos
            ' The pair gives the quantity range the price applies to; both are sent as given, with
            ' no check here that the start is below the end.
            cmm.Parameters.Add("@CantidadInicialDeProductoParaPrecio", SqlDbType.Float).Value = CantidadInicialDeProductoParaPrecio
            cmm.Parameters.Add("@CantidadFinalDeProductoParaPrecio", SqlDbType.Float).Value = CantidadFinalDeProductoParaPrecio

            AbrirConexion(cnn)

            ' This function hands the command to EjecutarLector instead of calling ExecuteReader
            ' with CloseConnection, so how the connection is released follows that helper.
            RegrabarPrecioEnLDP = EjecutarLector(cmm)
        End If
    End Function
    ''' <summary>
    ''' Deletes a whole list by its number through the procedure; the result is still a reader, so
    ''' the caller must close it even when it reads nothing.
    ''' </summary>
    Public Function BorrarListaDePrecios(ByVal BdD As String, ByVal Srvr As String, ByVal Lista As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand
        Dim IR As Integer = 0

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_BorrarListaDePrecios")

        cmm.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
