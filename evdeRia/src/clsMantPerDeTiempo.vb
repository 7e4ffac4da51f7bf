' Maps the periodo de tiempo stored procedures to methods for two lookups (by PeriodoDeTiempo key
' and by EquivalenciaEnDias), an insert, an update and a delete. Each method sets the shared
' BaseDeDatos and Server members and lets PrepararConexion and PrepararComandoPA build the
' connection and the stored-procedure command. It then adds Int or NVarChar parameters, calls
' AbrirConexion and returns a reader opened with CommandBehavior.CloseConnection. The caller owns
' that reader, and closing it is what closes the connection. This holds for the write methods as
' well.
Imports System.Data.SqlClient
Imports clsProcGenerales
Public Class clsMantPerDeTiempo

    ''' <summary>
    ''' Looks up by the Integer key. Any value, including 0 or a negative one, is sent as is, and
    ''' sp_DatosPeriodoDeTiempo decides what matches.
    ''' </summary>
    Public Function ConsultaDatosPeriodosDeTiempo(ByVal BdD As String, ByVal Srvr As String, ByVal PeriodoDeTiempo As Integer) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "sp_DatosPeriodoDeTiempo")
        microComando.Parameters.Add("@PeriodoDeTiempo", SqlDbType.Int).Value = PeriodoDeTiempo

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function
    ''' <summary>
    ''' Same lookup keyed by days instead of the period key, e.g. 30 is sent as Int 30 to
    ''' sp_DatosPeriodoDeTiempoPorEquivalencia. Whether several rows share a value is up to the
    ''' data.
    ''' </summary>
    Public Function ConsultaDatosPeriodosDeTiempoXEquivalencia(ByVal BdD As String, ByVal Srvr As String, ByVal EquivalenciaEnDias As Integer) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "sp_DatosPeriodoDeTiempoPorEquivalencia")
        microComando.Parameters.Add("@EquivalenciaEnDias", SqlDbType.Int).Value = EquivalenciaEnDias

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function
    ''' <summary>
    ''' Inserts without any PeriodoDeTiempo argument; RegrabarDatosPeriodoDeTiempo is the variant
    ''' that sends one.
    ''' </summary>
    Public Function GrabarDatosPeriodoDeTiempo(ByVal BdD As String,
                                               ByVal Srvr As String,
                                               ByVal Descripcion As String,
                                               ByVal EquivalenciaEnDias As Integer,
                                               ByVal UsuarioAGrabar As String,
                                               ByVal FechaDeActualizacion As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "sp_GrabarPeriodoDeTiempo")

        ' INGRESAMOS LOS PARAMETROS

        microComando.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 60).Value = Descripcion
        ' The sizes cap what is sent: Descripcion at 60, Usuario at 15 and FechaDeActualizacion at
        ' 10 characters. A longer string is cut without raising an error, e.g. a 12-character date
        ' text keeps its first 10. The date travels as text, so its format is whatever the caller
        ' built.
        microComando.Parameters.Add("@EquivalenciaEnDias", SqlDbType.Int).Value = EquivalenciaEnDias
        microComando.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = UsuarioAGrabar
        microComando.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function
    ''' <summary>
    ''' Sends the same four values as GrabarDatosPeriodoDeTiempo plus the Integer PeriodoDeTiempo,
    ''' which comes second after Srvr in the signature, ahead of Descripcion.
    ''' </summary>
    Public Function RegrabarDatosPeriodoDeTiempo(ByVal BdD As String,
                                                 ByVal Srvr As String,
                                                 ByVal PeriodoDeTiempo As Integer,
                                                 ByVal Descripcion As String,
                                                 ByVal EquivalenciaEnDias As Integer,
                                                 ByVal UsuarioAGrabar As String,
                                                 ByVal FechaDeActualizacion As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "sp_RegrabarPeriodoDeTiempo")

        ' INGRESAMOS LOS PARAMETROS

        microComando.Parameters.Add("@PeriodoDeTiempo", SqlDbType.Int).Value = PeriodoDeTiempo
        microComando.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 60).Value = Descripcion
        microComando.Parameters.Add("@EquivalenciaEnDias", SqlDbType.Int).Value = EquivalenciaEnDias
        microComando.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = UsuarioAGrabar
        microComando.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function
    ''' <summary>
    ''' Deletes by the Integer key through sp_BorrarPeriodoDeTiempo.
    ''' </summary>
    Public Function BorrarDatosPeriodoDeTiempo(ByVal BdD As String, ByVal Srvr As String, ByVal PeriodoDeTiempo As Integer) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "sp_BorrarPeriodoDeTiempo")
        microComando.Parameters.Add("@PeriodoDeTiempo", SqlDbType.Int).Value = PeriodoDeTiempo

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        ' Even for a delete the reader must be closed, since it holds the connection.
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

End Class
