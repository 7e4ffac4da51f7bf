Imports System.Data.SqlClient

''' <summary>
''' Data loaders for invoicing. Each method fills one DataSet through stored procedures, and readers
''' look up the results by the table names passed to Fill. Every method sets BaseDeDatos and Server
''' from its arguments before calling PrepararConexion. Those names are not declared in this class,
''' so the values remain after the call returns.
''' </summary>
Public Class clsFacturacion
    ''' <summary>
    ''' Loads the data for a payment on a credit. The first DatosCredito row supplies Almacen, Caja,
    ''' Operacion and Cliente for the later lookups. When the credit has no rows, Almacen, Caja and
    ''' Operacion stay 0 and the client lookup throws on Rows(0).
    ''' </summary>
    Function DSDatosParaFacturar33PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer) As DataSet
        ' Almacena los datos de la venta
        Dim dsFactura As New DataSet

        ' Conexion a la base de datos
        Dim Cnxn As New SqlConnection

        ' Para recuperar el Almacen
        Dim Almacen As Integer = 0

        ' Para recuperar la Caja
        Dim Caja As Integer = 0

        ' Para recuperar la operacion
        Dim Operacion As Long = 0

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion
        PrepararConexion(Cnxn)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            ' This command is reused for all six procedures in this block and its parameters are
            ' never cleared. Each procedure therefore receives every parameter added before it.
            ' For example, sp_DatosPago33PPD gets both @Credito and @NumeroDeAbono, so each
            ' procedure here must declare all of them or SQL Server rejects the call.
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            ' This is 60 seconds per Fill, not per method. Six procedures in this block can
            ' together take up to 6 × 60 = 360 seconds before the last one times out.
            sqlDCommand.CommandTimeout = 60

            ' Recupera la informacion de la Factura
            sqlDCommand.CommandText = "sp_ConsultaCuentasPorCobrarXCredito"
            sqlDCommand.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
            sqlDAdapter.SelectCommand = sqlDCommand
            ' Fill opens and closes the connection itself when it is closed, so the Using only
            ' disposes it. If a procedure returns more than one result set, the extra ones go to
            ' tables with a numeric suffix, such as DatosCredito1.
            sqlDAdapter.Fill(dsFactura, "DatosCredito")

            ' Recupera los UUIDs Relacionados
            sqlDCommand.CommandText = "sp_DatosUUIDRelacionados33PPD"
            ' Added only after the first Fill, so sp_ConsultaCuentasPorCobrarXCredito receives
            ' @Credito alone. Moving this line up would also pass @NumeroDeAbono to that
            ' procedure.
            sqlDCommand.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "UUIDRelacionados")

            ' Recupera los Datos del Pago
            sqlDCommand.CommandText = "sp_DatosPago33PPD"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosPago")

            ' Recupera los Datos del Cobro
            sqlDCommand.CommandText = "sp_ConsultaCobrosXCreditoYNumeroDeAbono"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosCobro")

            ' Recupera los Datos Mon
            sqlDCommand.CommandText = "sp_DatosMonedaExtranjeraDePago33PPD"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "MonedasDePago")

            ' Recupera los Datos Mon
            sqlDCommand.CommandText = "sp_DatosDocumentosDePago33PPD"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DocumentosPago")

        End Using

        ' Verifica que el credito buscado exiter
        If dsFactura.Tables("DatosCredito").Rows.Count > 0 Then
            ' Recupera el Almacen
            Almacen = dsFactura.Tables("DatosCredito").Rows(0)("Almacen").ToString.Trim

            ' Recupera la Caja
            Caja = dsFactura.Tables("DatosCredito").Rows(0)("Caja").ToString.Trim

            ' Recupera la Operacion
            Operacion = dsFactura.Tables("DatosCredito").Rows(0)("Operacion").ToString.Trim
        End If

        ' Requiere datos del Almacen
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            ' A new command in a new Using, so @Credito and @NumeroDeAbono from the previous block
            ' do not reach sp_DatosAlmacen.
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Almacen
            sqlDCommand.CommandText = "sp_DatosAlmacen"
            ' This holds 0 when DatosCredito had no rows, so sp_DatosAlmacen is called with 0.
            sqlDCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Almacen")

            ' Recupera los datos de la Venta Origen
            sqlDCommand.CommandText = "sp_DatosVenta33PPD"
            ' Added after the sp_DatosAlmacen Fill, so that procedure gets only @Almacen, while
            ' sp_DatosVenta33PPD gets @Almacen, @Caja and @Operacion.
            sqlDCommand.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
            ' BigInt matches the Long Operacion. An Int parameter would not hold values above
            ' 2,147,483,647.
            sqlDCommand.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "VentaOrigen")
        End Using

        ' Requiere datos del Cliente
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Cliente
            sqlDCommand.CommandText = "sp_DatosCliente"
            ' The client id is read from the first DatosCredito row. With no rows this throws, and
            ' a DBNull in the column is sent as SQL NULL.
            sqlDCommand.Parameters.Add("@Cliente", SqlDbType.Int).Value = dsFactura.Tables("DatosCredito").Rows(0)("Cliente")
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Cliente")
        End Using

        ' Devuelve los datos recuperados
        Return dsFactura
    End Function

    ''' <summary>
    ''' The client comes from ClienteGenerico rather than from the movement rows, so Cliente is
    ''' filled even when DatosMovimientos is empty. The Almacen table is always filled, with 0 as
    ''' the warehouse when there are no movements.
    ''' </summary>
    Function DSDatosParaFacturar33G(ByVal BdD As String, ByVal Srvr As String, ByVal Serie As Object, ByVal Folio As Object, ByVal ClienteGenerico As Integer) As DataSet
        ' Almacena los datos de la venta
        Dim dsFactura As New DataSet

        ' Conexion a la base de datos
        Dim Cnxn As New SqlConnection

        ' Para recuperar el Almacen
        Dim Almacen As Integer = 0

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion
        PrepararConexion(Cnxn)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera la informacion de la Factura
            sqlDCommand.CommandText = "sp_DatosMovimientosFactura33G"
            ' With an explicit size, a longer string is cut to that length when sent. A
            ' 30-character Serie reaches the procedure as its first 25 characters, and Folio is
            ' cut at 40.
            sqlDCommand.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
            sqlDCommand.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
            ' All three procedures in this block receive both @Serie and @Folio.
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosMovimientos")

            ' Recupera los impuestos de las Partidas de la Factura
            sqlDCommand.CommandText = "sp_DatosImpuestosFactura33G"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosImpuestos")

            ' Recupera los Datos del Pago
            sqlDCommand.CommandText = "sp_DatosPago33G"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosPago")
        End Using

        ' Verifica que se haya recuperado informacion
        If dsFactura.Tables("DatosMovimientos").Rows.Count > 0 Then
            ' Recupera el Almacen
            Almacen = dsFactura.Tables("DatosMovimientos").Rows(0)("Almacen").ToString.Trim
        End If

        ' Requiere datos del Almacen
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Almacen
            sqlDCommand.CommandText = "sp_DatosAlmacen"
            ' This is 0 when DatosMovimientos had no rows.
            sqlDCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Almacen")
        End Using

        ' Requiere datos del Cliente
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Cliente
            sqlDCommand.CommandText = "sp_DatosCliente"
            sqlDCommand.Parameters.Add("@Cliente", SqlDbType.Int).Value = ClienteGenerico
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Cliente")
        End Using

        ' Devuelve los datos recuperados
        Return dsFactura
    End Function

    ''' <summary>
    ''' The same sequence as DSDatosParaFacturar33PPD, plus the accumulated tax tables. The first
    ''' DatosCredito row must exist for the client lookup.
    ''' </summary>
    Function DSDatosParaFacturar40PPD(ByVal BdD As String, ByVal Srvr As String, ByVal Credito As Integer, ByVal NumeroDeAbono As Integer) As DataSet
        ' Almacena los datos de la venta
        Dim dsFactura As New DataSet

        ' Conexion a la base de datos
        Dim Cnxn As New SqlConnection

        ' Para recuperar el Almacen
        Dim Almacen As Integer = 0

        ' Para recuperar la Caja
        Dim Caja As Integer = 0

        ' Para recuperar la operacion
        Dim Operacion As Long = 0

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion
        PrepararConexion(Cnxn)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera la informacion de la Factura
            sqlDCommand.CommandText = "sp_ConsultaCuentasPorCobrarXCredito"
            sqlDCommand.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosCredito")

            ' Recupera los UUIDs Relacionados
            sqlDCommand.CommandText = "sp_DatosUUIDRelacionados40PPD"
            ' Added after the first Fill, so sp_ConsultaCuentasPorCobrarXCredito receives @Credito
            ' alone, and the later procedures receive both parameters.
            sqlDCommand.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "UUIDRelacionados")

            ' Recupera los Datos del Pago
            sqlDCommand.CommandText = "sp_DatosPago40PPD"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosPago")

            ' Recupera los Datos del Cobro
            sqlDCommand.CommandText = "sp_ConsultaCobrosXCreditoYNumeroDeAbono"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosCobro")

            ' Recupera los Datos Moneda Extranjera
            sqlDCommand.CommandText = "sp_DatosMonedaExtranjeraDePago40PPD"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "MonedasDePago")

            ' Recupera los Datos de los comprobantes de pago
            sqlDCommand.CommandText = "sp_DatosDocumentosDePago40PPD"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DocumentosPago")
        End Using

        ' Verifica que el credito buscado exiter
        If dsFactura.Tables("DatosCredito").Rows.Count > 0 Then
            ' Recupera el Almacen
            Almacen = dsFactura.Tables("DatosCredito").Rows(0)("Almacen").ToString.Trim

            ' Recupera la Caja
            Caja = dsFactura.Tables("DatosCredito").Rows(0)("Caja").ToString.Trim

            ' Recupera la Operacion
            Operacion = dsFactura.Tables("DatosCredito").Rows(0)("Operacion").ToString.Trim
        End If

        ' Requiere datos del Almacen
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Almacen
            sqlDCommand.CommandText = "sp_DatosAlmacen"
            sqlDCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Almacen")

            ' Recupera los datos de la Venta Origen
            sqlDCommand.CommandText = "sp_DatosVenta40PPD"
            ' Added after the sp_DatosAlmacen Fill, so that procedure gets only @Almacen.
            sqlDCommand.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
            sqlDCommand.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "VentaOrigen")
        End Using

        ' Recupera los impuestos de las Partidas de la Factura Original
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el acumulado de los impuestos relacionados sobre el abono previo
            sqlDCommand.CommandText = "sp_AcumuladoDeImpuestosPorVenta"
            ' These are the values read from DatosCredito, or 0 each when it had no rows.
            sqlDCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            sqlDCommand.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
            sqlDCommand.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "AcumuladoDeImpuestos")

            ' Recupera los datos de los impuestos por cada abono
            sqlDCommand.CommandText = "sp_AcumuladoDeImpuestosPorVentaPorPago"
            ' Added after the first Fill, so sp_AcumuladoDeImpuestosPorVenta gets only @Almacen,
            ' @Caja and @Operacion. sp_AcumuladoDeImpuestosPorVentaPorPago also gets
            ' @NumeroDeAbono.
            sqlDCommand.Parameters.Add("@NumeroDeAbono", SqlDbType.Int).Value = NumeroDeAbono
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "ImpuestosPorAbono")
        End Using

        ' Requiere datos del Cliente
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Cliente
            sqlDCommand.CommandText = "sp_DatosCliente"
            ' The client id comes from the first DatosCredito row. With no rows this throws.
            sqlDCommand.Parameters.Add("@Cliente", SqlDbType.Int).Value = dsFactura.Tables("DatosCredito").Rows(0)("Cliente")
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Cliente")
        End Using

        ' Devuelve los datos recuperados
        Return dsFactura
    End Function

    ''' <summary>
    ''' Unlike DSDatosParaFacturar40PPD, the Almacen table is filled only when DatosMovimientos
    ''' exists and has rows. Readers of the result must therefore check Tables.Contains("Almacen").
    ''' The Cliente table always comes from ClienteGenerico.
    ''' </summary>
    Function DSDatosParaFacturar40G(ByVal BdD As String, ByVal Srvr As String, ByVal Serie As Object, ByVal Folio As Object, ByVal ClienteGenerico As Integer) As DataSet
        ' Almacena los datos de la venta
        Dim dsFactura As New DataSet

        ' Conexion a la base de datos
        Dim Cnxn As New SqlConnection

        ' Para recuperar el Almacen
        Dim Almacen As Integer = 0

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion
        PrepararConexion(Cnxn)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera la informacion de la Factura
            sqlDCommand.CommandText = "sp_DatosMovimientosFactura40G"
            sqlDCommand.Parameters.Add("@Serie", SqlDbType.NVarChar, 25).Value = Serie
            sqlDCommand.Parameters.Add("@Folio", SqlDbType.NVarChar, 40).Value = Folio
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosMovimientos")

            ' Recupera los impuestos de las Partidas de la Factura
            sqlDCommand.CommandText = "sp_DatosImpuestosFactura40G"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosImpuestos")

            ' Recupera los Datos del Pago
            sqlDCommand.CommandText = "sp_DatosPago40G"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosPago")
        End Using

        ' Verifica que se haya recuperado informacion
        If dsFactura.Tables.Contains("DatosMovimientos") Then
            ' Fill adds no table when a procedure returns no result set, so the table's existence
            ' is checked before its rows are read.
            If dsFactura.Tables("DatosMovimientos").Rows.Count > 0 Then
                ' Recupera el Almacen
                Almacen = dsFactura.Tables("DatosMovimientos").Rows(0)("Almacen").ToString.Trim

                ' Requiere datos del Almacen
                Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
                    ' Conexiones y comandos
                    Dim sqlDAdapter As New SqlDataAdapter
                    Dim sqlDCommand As New SqlCommand

                    ' Propiedades del comando
                    sqlDCommand.Connection = ConexionSQL
                    sqlDCommand.CommandType = CommandType.StoredProcedure
                    sqlDCommand.CommandTimeout = 60

                    ' Recupera el catalogo de Almacen
                    sqlDCommand.CommandText = "sp_DatosAlmacen"
                    sqlDCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
                    sqlDAdapter.SelectCommand = sqlDCommand
                    sqlDAdapter.Fill(dsFactura, "Almacen")
                End Using
            End If
        End If

        ' Requiere datos del Cliente
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Cliente
            sqlDCommand.CommandText = "sp_DatosCliente"
            sqlDCommand.Parameters.Add("@Cliente", SqlDbType.Int).Value = ClienteGenerico
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Cliente")
        End Using

        ' Devuelve los datos recuperados
        Return dsFactura
    End Function

    ''' <summary>
    ''' Almacen comes from the caller rather than from the credit note rows. The client is read from
    ''' the first NdC row, so an empty NdC throws there.
    ''' </summary>
    Function DSDatosParaNotaDeCredito40(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal NotaDeCredito As Integer) As DataSet
        ' Almacena los datos de la venta
        Dim dsFactura As New DataSet

        ' Conexion a la base de datos
        Dim CnxnVFP As New SqlConnection
        Dim Cnxn As New SqlConnection

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion a VFP
        PrepararConexion(CnxnVFP)

        ' Establece la conexion a SQL de Sat
        PrepararConexionSAT(Cnxn)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera la informacion de la Nota De Credito
            sqlDCommand.CommandText = "sp_DatosNotaDeCredito"
            ' All four procedures in this block receive @NotaDeCredito.
            sqlDCommand.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "NdC")

            ' Recupera la informacion del Complemento de Nota De Credito
            sqlDCommand.CommandText = "sp_DatosComplementoNotaDeCredito"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "NdCComplemento")

            ' Facturas de origen relacionadas a la nota de credito
            sqlDCommand.CommandText = "sp_InformacionFacturasOrigenTipoI"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "FOrigenI")

            ' Recupera los impuestos de las Partidas de la Nota de Credito
            sqlDCommand.CommandText = "sp_DatosNotaDeCreditoImpuestos"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "NdCImpuestos")
        End Using

        ' Requiere datos del Almacen
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Almacen
            sqlDCommand.CommandText = "sp_DatosAlmacen"
            sqlDCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Almacen")
        End Using

        ' Requiere datos del Cliente
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Cliente
            sqlDCommand.CommandText = "sp_DatosCliente"
            ' Reading Rows(0) requires sp_DatosNotaDeCredito to have returned at least one row.
            sqlDCommand.Parameters.Add("@Cliente", SqlDbType.Int).Value = dsFactura.Tables("NdC").Rows(0)("Cliente")
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Cliente")
        End Using

        ' Devuelve los datos recuperados
        Return dsFactura
    End Function

    ''' <summary>
    ''' Runs sp_RollBackNotaDeCredito40 through Fill. Whatever result set it returns lands in RBNdC,
    ''' and if it returns none, the DataSet has no RBNdC table. Each call executes the procedure
    ''' once more.
    ''' </summary>
    Function DSReversarNotaDeCredito40(ByVal BdD As String, ByVal Srvr As String, ByVal NotaDeCredito As Integer) As DataSet
        ' Almacena los datos de la reversa
        Dim dsFactura As New DataSet

        ' Conexion a la base de datos
        Dim CnxnVFP As New SqlConnection
        Dim Cnxn As New SqlConnection

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion a VFP
        PrepararConexion(CnxnVFP)

        ' Establece la conexion a SQL de Sat
        PrepararConexionSAT(Cnxn)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Reversa la Nota De Credito
            sqlDCommand.CommandText = "sp_RollBackNotaDeCredito40"
            sqlDCommand.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito
            sqlDAdapter.SelectCommand = sqlDCommand
            ' A timeout here raises an exception from Fill after 60 seconds; nothing in this
            ' method retries.
            sqlDAdapter.Fill(dsFactura, "RBNdC")
        End Using

        ' Devuelve los datos recuperados
        Return dsFactura
    End Function

    ''' <summary>
    ''' Loads a sale by Almacen, Caja and Operacion, all in one block, followed by client and
    ''' exchange rate lookups. The client comes from the first Venta row and the currency from the
    ''' first VentaDetalle row, so both tables need at least one row.
    ''' </summary>
    Function DSDatosParaFacturar(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As DataSet
        ' Almacena los datos de la venta
        Dim dsFactura As New DataSet

        ' Conexion a la base de datos
        Dim CnxnVFP As New SqlConnection
        Dim Cnxn As New SqlConnection

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion a VFP
        PrepararConexion(CnxnVFP)

        ' Establece la conexion a SQL de Sat
        PrepararConexionSAT(Cnxn)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Almacen
            sqlDCommand.CommandText = "sp_DatosAlmacen"
            sqlDCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Almacen")

            ' Recupera la informacion de la Factura
            sqlDCommand.CommandText = "sp_DatosVenta"
            ' From here on every procedure in the block also receives @Caja and @Operacion.
            sqlDCommand.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
            sqlDCommand.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Venta")

            ' Recupera los productos de la Factura
            sqlDCommand.CommandText = "sp_DatosVentaDetalle"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "VentaDetalle")

            ' Recupera los UUIDs Relacionados
            sqlDCommand.CommandText = "sp_DatosUUIDRelacionados"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "UUIDRelacionados")

            ' Recupera los impuestos de las Partidas
            sqlDCommand.CommandText = "sp_DatosVentaDetalleImpuestos"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "VentaImpuestos")

            ' Recupera la informacion aduanera del concepto
            sqlDCommand.CommandText = "sp_DatosAduanaPorConcepto"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "AduanaXConcepto")

            ' Recupera la informacion de la partes del concepto
            sqlDCommand.CommandText = "sp_DatosPartePorConcepto"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "ParteXConcepto")

            ' Recupera la informacion de la aduana de la parte
            sqlDCommand.CommandText = "sp_DatosInformacionAduanaPorParte"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "AduanaXParte")

            ' Recupera los Datos del Pago
            sqlDCommand.CommandText = "sp_DatosPago"
            ' Added after seven Fills, so only sp_DatosPago, sp_DatosMonedaExtranjeraDePago and
            ' sp_DatosDocumentosDePago receive @Consecutivo. Every procedure in this block
            ' receives @Almacen, and all but sp_DatosAlmacen also receive @Caja and @Operacion.
            sqlDCommand.Parameters.Add("@Consecutivo", SqlDbType.Int).Value = Consecutivo
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DatosPago")

            ' Recupera los Datos Mon
            sqlDCommand.CommandText = "sp_DatosMonedaExtranjeraDePago"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "MonedasDePago")

            ' Recupera los Datos Mon
            sqlDCommand.CommandText = "sp_DatosDocumentosDePago"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "DocumentosPago")
        End Using

        ' Requiere datos del Cliente
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Cliente
            sqlDCommand.CommandText = "sp_DatosCliente"
            ' The first Venta row must exist, or this throws.
            sqlDCommand.Parameters.Add("@Cliente", SqlDbType.Int).Value = dsFactura.Tables("Venta").Rows(0)("Cliente")
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Cliente")
        End Using

        ' Requiere datos del TipoDeCambio
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el valor del tipo de cambio de la busqueda
            sqlDCommand.CommandText = "sp_ConsultaHistorialTipoDeCambioTDM"
            ' Only the first detail line's currency is looked up, so a sale whose lines use
            ' several currencies gets the rate for the first one only. Char(3) cuts longer values
            ' to 3 characters.
            sqlDCommand.Parameters.Add("@TipoDeMoneda", SqlDbType.Char, 3).Value = dsFactura.Tables("VentaDetalle").Rows(0)("Moneda")
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "TipoDeCambio")
        End Using

        ' Devuelve los datos recuperados
        Return dsFactura
    End Function

    ''' <summary>
    ''' Returns only the warehouse catalog in a table named Almacen.
    ''' </summary>
    Function DSDatosParaCancelar(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer) As DataSet
        ' Almacena los datos del almacen
        Dim dsFactura As New DataSet

        ' Conexion a la base de datos
        Dim CnxnVFP As New SqlConnection

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion a VFP
        PrepararConexion(CnxnVFP)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Almacen
            sqlDCommand.CommandText = "sp_DatosAlmacen"
            sqlDCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsFactura, "Almacen")
        End Using

        ' Devuelve los datos recuperados
        Return dsFactura
    End Function

    ''' <summary>
    ''' Returns one page of invoices for a receiver in table UUIDs and writes the page count back
    ''' through the ByRef PageCount.
    ''' </summary>
    Function DSFacturasPorEmisorYReceptor(ByVal BdD As String, ByVal Srvr As String, ByVal PageSize As Integer, ByVal PageNumber As Integer, ByRef PageCount As Integer, ByVal Receptor As Integer) As DataSet
        ' Almacena los datos de los comprobantes emitidos
        Dim dsComprobantes As New DataSet

        ' Conexion a la base de datos
        Dim CnxnVFP As New SqlConnection

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion a VFP
        PrepararConexion(CnxnVFP)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera los comprobantes
            sqlDCommand.CommandText = "sp_FacturasPorEmisorYReceptor"
            ' PageSize and PageNumber are passed without a range check; the procedure decides what
            ' zero or negative values mean.
            sqlDCommand.Parameters.Add("@PageSize", SqlDbType.Int).Value = PageSize
            sqlDCommand.Parameters.Add("@PageNumber", SqlDbType.Int).Value = PageNumber
            ' An output-only parameter with no input value, so the procedure must assign it.
            sqlDCommand.Parameters.Add("@PageCount", SqlDbType.Int).Direction = ParameterDirection.Output
            sqlDCommand.Parameters.Add("@Receptor", SqlDbType.Int).Value = Receptor
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsComprobantes, "UUIDs")
            ' Read after Fill because an output value is available only once the results have been
            ' fully read, and Fill reads them to the end. If the procedure leaves @PageCount NULL,
            ' assigning it to the Integer PageCount throws.
            PageCount = sqlDAdapter.SelectCommand.Parameters("@PageCount").Value
        End Using

        ' Devuelve los datos recuperados
        Return dsComprobantes
    End Function

    Function DSFacturasPorEmisorYReceptorPoPP(ByVal BdD As String, ByVal Srvr As String, ByVal PageSize As Integer, ByVal PageNumber As Integer, ByRef PageCount As Integer, ByVal Emisor As Integer, ByVal Receptor As Integer) As DataSet
        ' Almacena los datos de los comprobantes emitidos
        Dim dsComprobantes As New DataSet

        ' Conexion a la base de datos
        Dim CnxnVFP As New SqlConnection

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion a VFP
        PrepararConexion(CnxnVFP)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera los comprobantes
            sqlDCommand.CommandText = "sp_FacturasPorEmisorYReceptorPoPP"
            sqlDCommand.Parameters.Add("@PageSize", SqlDbType.Int).Value = PageSize
            sqlDCommand.Parameters.Add("@PageNumber", SqlDbType.Int).Value = PageNumber
            sqlDCommand.Parameters.Add("@PageCount", SqlDbType.Int).Direction = ParameterDirection.Output
            sqlDCommand.Parameters.Add("@Emisor", SqlDbType.Int).Value = Emisor
            sqlDCommand.Parameters.Add("@Receptor", SqlDbType.Int).Value = Receptor
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsComprobantes, "UUIDs")
            ' Read after Fill for the same reason as the other paging methods; a NULL output
            ' throws on conversion to Integer.
            PageCount = sqlDAdapter.SelectCommand.Parameters("@PageCount").Value
        End Using

        ' Devuelve los datos recuperados
        Return dsComprobantes
    End Function

    ''' <summary>
    ''' Same paging contract as DSFacturasPorEmisorYReceptor, against
    ''' sp_FacturasPorEmisorYReceptorPPD.
    ''' </summary>
    Function DSFacturasPorEmisorYReceptorPPD(ByVal BdD As String, ByVal Srvr As String, ByVal PageSize As Integer, ByVal PageNumber As Integer, ByRef PageCount As Integer, ByVal Receptor As Integer) As DataSet
        ' Almacena los datos de los comprobantes emitidos
        Dim dsComprobantes As New DataSet

        ' Conexion a la base de datos
        Dim CnxnVFP As New SqlConnection

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion a VFP
        PrepararConexion(CnxnVFP)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera los comprobantes
            sqlDCommand.CommandText = "sp_FacturasPorEmisorYReceptorPPD"
            sqlDCommand.Parameters.Add("@PageSize", SqlDbType.Int).Value = PageSize
            sqlDCommand.Parameters.Add("@PageNumber", SqlDbType.Int).Value = PageNumber
            sqlDCommand.Parameters.Add("@PageCount", SqlDbType.Int).Direction = ParameterDirection.Output
            sqlDCommand.Parameters.Add("@Receptor", SqlDbType.Int).Value = Receptor
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsComprobantes, "UUIDs")
            ' Read after Fill so that the output value has been returned; a NULL output throws on
            ' conversion to Integer.
            PageCount = sqlDAdapter.SelectCommand.Parameters("@PageCount").Value
        End Using

        ' Devuelve los datos recuperados
        Return dsComprobantes
    End Function

    Function DSDatosParaTraslado(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long, ByVal Consecutivo As Integer) As DataSet
        ' Almacena los datos de la venta
        Dim dsTraslado As New DataSet

        ' Conexion a la base de datos
        Dim CnxnVFP As New SqlConnection
        Dim Cnxn As New SqlConnection

        ' Prepara las variables globales de conexion
        BaseDeDatos = BdD
        Server = Srvr

        ' Establece la conexion a VFP
        PrepararConexion(CnxnVFP)

        ' Establece la conexion a SQL de Sat
        PrepararConexionSAT(Cnxn)

        ' Abre la conexion
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Almacen
            sqlDCommand.CommandText = "sp_DatosAlmacen"
            sqlDCommand.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsTraslado, "Almacen")

            ' Recupera la informacion de la Remision
            sqlDCommand.CommandText = "sp_DatosCotizacion"
            ' Added after the sp_DatosAlmacen Fill, so that procedure gets only @Almacen and the
            ' three Cotizacion procedures get both parameters.
            sqlDCommand.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsTraslado, "Cotizacion")

            ' Recupera los productos de la Remision
            sqlDCommand.CommandText = "sp_DatosCotizacionDetalle"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsTraslado, "CotizacionDetalle")

            ' Recupera los impuestos de las Partidas de la Remision
            sqlDCommand.CommandText = "sp_DatosCotizacionDetalleImpuestos"
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsTraslado, "CotizacionImpuestos")
        End Using

        ' Requiere datos del Cliente
        Using ConexionSQL As SqlConnection = New SqlConnection(CnxnVFP.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de Cliente
            sqlDCommand.CommandText = "sp_DatosCliente"
            ' The client comes from the first Cotizacion row, so an empty Cotizacion throws here.
            sqlDCommand.Parameters.Add("@Cliente", SqlDbType.Int).Value = dsTraslado.Tables("Cotizacion").Rows(0)("Cliente")
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsTraslado, "Cliente")
        End Using

        ' Requiere datos del Moneda
        Using ConexionSQL As SqlConnection = New SqlConnection(Cnxn.ConnectionString)
            ' Conexiones y comandos
            Dim sqlDAdapter As New SqlDataAdapter
            Dim sqlDCommand As New SqlCommand

            ' Propiedades del comando
            sqlDCommand.Connection = ConexionSQL
            sqlDCommand.CommandType = CommandType.StoredProcedure
            sqlDCommand.CommandTimeout = 60

            ' Recupera el catalogo de la Moneda
            sqlDCommand.CommandText = "sp_ConsultaMoneda"
            ' Only the first detail line's currency is looked up. Char(3) cuts longer values to 3
            ' characters.
            sqlDCommand.Parameters.Add("@Moneda", SqlDbType.Char, 3).Value = dsTraslado.Tables("CotizacionDetalle").Rows(0)("Moneda")
            sqlDAdapter.SelectCommand = sqlDCommand
            sqlDAdapter.Fill(dsTraslado, "Moneda")
        End Using

        ' Devuelve los datos recuperados
        Return dsTraslado
    End Function
End Class
