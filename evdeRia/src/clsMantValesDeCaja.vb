''' <summary>
''' Runs the cash-voucher procedures for a given Almacen and Caja. Each function records the
''' database and server names, prepares the connection and command through the shared helpers, binds
''' the parameters, opens the connection and returns the reader. ConsultaDatosVDC executes with
''' CommandBehavior.CloseConnection. GrabarDatosValeDeCaja and CancelarValeDeCaja hand the command
''' to EjecutarLector instead, so how their connection is released depends on that helper. In every
''' case the caller owns the returned reader.
''' </summary>
Public Class clsMantValesDeCaja

    Public Function ConsultaDatosVDC(ByVal BdD As String, ByVal Srvr As String,
                                             ByVal Almacen As Integer, ByVal Caja As Integer,
                                             ByVal ValeDeCaja As Integer) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_DatosValeDeCaja")

        'parametros del sp_DatosValeDeCaja ()
        Comando_Sql.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando_Sql.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando_Sql.Parameters.Add("@ValeDeCaja", SqlDbType.Int).Value = ValeDeCaja

        AbrirConexion(Conexion_a_BD)
        dr = Comando_Sql.ExecuteReader(CommandBehavior.CloseConnection)
        ConsultaDatosVDC = dr
    End Function

    ''' <summary>
    ''' No voucher number is sent: the procedure receives Almacen and Caja plus the voucher's data,
    ''' so any number it assigns comes back only through the reader.
    ''' </summary>
    Public Function GrabarDatosValeDeCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer,
                                          ByVal Caja As Integer, ByVal NombreDelCliente As String, ByVal Concepto As String, ByVal Valor As Decimal,
                                          ByVal Fecha As String, ByVal Hora As String, UsuarioARegistrar As String) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader


        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_GrabarValeDeCaja")

        'parametros del sp_GrabarValeDeCaja ()
        Comando_Sql.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando_Sql.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando_Sql.Parameters.Add("@NombreDelCliente", SqlDbType.Char, 60).Value = NombreDelCliente
        Comando_Sql.Parameters.Add("@Concepto", SqlDbType.Char, 100).Value = Concepto
        ' @Valor is typed Float, so the Decimal is converted to a double-precision value when sent
        ' and is no longer an exact decimal.
        Comando_Sql.Parameters.Add("@Valor", SqlDbType.Float).Value = Valor
        ' Date and time travel as fixed Char text of 10 and 8 characters in whatever format the
        ' caller built, and longer text is cut to those sizes.
        Comando_Sql.Parameters.Add("@Fecha", SqlDbType.Char, 10).Value = Fecha
        Comando_Sql.Parameters.Add("@Hora", SqlDbType.Char, 8).Value = Hora
        Comando_Sql.Parameters.Add("@Usuario", SqlDbType.Char, 20).Value = UsuarioARegistrar


        AbrirConexion(Conexion_a_BD)
        ' EjecutarLector gets only the command, which is bound to the connection opened on the
        ' line above.
        dr = EjecutarLector(Comando_Sql)
        GrabarDatosValeDeCaja = dr

    End Function

    ''' <summary>
    ''' Sends the same three Int keys as ConsultaDatosVDC to sp_CancelarValeDeCaja and returns
    ''' EjecutarLector's reader for the caller to close.
    ''' </summary>
    Public Function CancelarValeDeCaja(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal ValeDeCaja As Integer) As System.Data.SqlClient.SqlDataReader
        Dim Conexion_a_BD As New SqlClient.SqlConnection
        Dim Comando_Sql As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Conexion_a_BD = Nothing
        Comando_Sql = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion_a_BD)
        PrepararComandoPA(Conexion_a_BD, Comando_Sql, "sp_CancelarValeDeCaja")

        'parametros del sp_CancelarValeDeCaja()
        Comando_Sql.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando_Sql.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando_Sql.Parameters.Add("@ValeDeCaja", SqlDbType.Int).Value = ValeDeCaja

        AbrirConexion(Conexion_a_BD)
        dr = EjecutarLector(Comando_Sql)
        CancelarValeDeCaja = dr
    End Function

End Class
