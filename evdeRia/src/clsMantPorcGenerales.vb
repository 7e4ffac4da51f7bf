' Maps the porcentajes generales stored procedures to methods for two full listings (one per
' ordering procedure), one lookup by the Integer Lista key, an insert, an update and a delete.
' Each method fills the shared BaseDeDatos and Server members, calls PrepararConexion and then
' PrepararComandoPA, and adds typed parameters. It then calls AbrirConexion and returns
' ExecuteReader with CommandBehavior.CloseConnection. The caller owns that reader, and closing it
' is what closes the connection.
Imports System.Data.SqlClient
Imports clsProcGenerales
Public Class clsMantPorcGenerales

#Region "FUNCIONES PARA PORCENTAJES GENERALES."

    ''' <summary>
    ''' No filter; this method and the next differ only in the procedure called,
    ''' sp_PorcGeneralesPorNumero or sp_PorcGeneralesPorDescripcion.
    ''' </summary>
    Public Function ConsultaPorcGeneralesPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "sp_PorcGeneralesPorNumero")

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function
    Public Function ConsultaPorcGeneralesPorDescripcion(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "sp_PorcGeneralesPorDescripcion")

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function
    ''' <summary>
    ''' Lista is the same Integer key that RegrabarPorcGenerales and BorrarDatosPorcGenerales send.
    ''' </summary>
    Public Function ConsultaDatosPorcGenerales(ByVal BdD As String, ByVal Srvr As String, ByVal Lista As Integer) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader
        Dim ContadorErrores As Integer = 0
        microConexion = Nothing
        microComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        ' PRIMERO ABRIMOS LA CONEXION.

        PrepararConexion(microConexion)

        ' SEGUNDO PREPARAMOS EL COMANDO.

        PrepararComandoPA(microConexion, microComando, "sp_DatosPorcGenerales")

        ' AGREGAMOS EL PARAMETRO

        microComando.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista

        ' TERCERO ABRIMOS LA CONEXION

        AbrirConexion(microConexion)

        ' CUARTO EJECUTAMOS EL COMANDO.

        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function
    ''' <summary>
    ''' Inserts through sp_GrabarPorcGenerales. No Lista key is sent, unlike RegrabarPorcGenerales.
    ''' </summary>
    Public Function GrabarPorcGenerales(ByVal BdD As String, ByVal Srvr As String, ByVal Descripcion As String, ByVal Porcentaje As Decimal, ByVal Signo As String, ByVal OpcionDePrecio As Boolean, ByVal CantidadDeProducto As Decimal, ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader
        Dim ContadorErrores As Integer = 0

        microConexion = Nothing
        microComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        ' PRIMERO ABRIMOS LA CONEXION.

        PrepararConexion(microConexion)

        ' SEGUNDO PREPARAMOS EL COMANDO.

        PrepararComandoPA(microConexion, microComando, "sp_GrabarPorcGenerales")

        ' AGREGAMOS LOS PARAMETROS

        microComando.Parameters.Add("@Descripcion", SqlDbType.NChar, 100).Value = Descripcion
        ' The Decimal goes out as SqlDbType.Float, a binary double, so 12.5 arrives exactly while
        ' 0.1 arrives as the nearest double.
        microComando.Parameters.Add("@Porcentaje", SqlDbType.Float).Value = Porcentaje
        ' NChar(1): a longer Signo keeps only its first character.
        microComando.Parameters.Add("@Signo", SqlDbType.NChar, 1).Value = Signo
        ' Bit column: True is sent as 1, False as 0.
        microComando.Parameters.Add("@OpcionDePrecio", SqlDbType.Bit).Value = OpcionDePrecio
        microComando.Parameters.Add("@CantidadDeProducto", SqlDbType.Float).Value = CantidadDeProducto
        ' Here Usuario and FechaDeActualizacion are fixed-length NChar(15) and NChar(10), not the
        ' NVarChar used for periods. A longer string is still cut to the size given.
        microComando.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        microComando.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion

        ' TERCERO ABRIMOS LA CONEXION

        AbrirConexion(microConexion)

        ' CUARTO EJECUTAMOS EL COMANDO.

        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function
    ''' <summary>
    ''' Same parameters as GrabarPorcGenerales with Lista placed first to select the entry.
    ''' </summary>
    Public Function RegrabarPorcGenerales(ByVal BdD As String, ByVal Srvr As String, ByVal Lista As Integer, ByVal Descripcion As String, ByVal Porcentaje As Decimal, ByVal Signo As String, ByVal OpcionDePrecio As Boolean, ByVal CantidadDeProducto As Decimal, ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader
        Dim ContadorErrores As Integer = 0

        microConexion = Nothing
        microComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        ' PRIMERO ABRIMOS LA CONEXION.

        PrepararConexion(microConexion)

        ' SEGUNDO PREPARAMOS EL COMANDO.

        PrepararComandoPA(microConexion, microComando, "sp_RegrabarPorcGenerales")

        ' AGREGAMOS LOS PARAMETROS

        microComando.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista
        ' Apart from @Lista, the names, types and sizes match GrabarPorcGenerales, so a change to
        ' one list needs the same change in the other.
        microComando.Parameters.Add("@Descripcion", SqlDbType.NChar, 100).Value = Descripcion
        microComando.Parameters.Add("@Porcentaje", SqlDbType.Float).Value = Porcentaje
        microComando.Parameters.Add("@Signo", SqlDbType.NChar, 1).Value = Signo
        microComando.Parameters.Add("@OpcionDePrecio", SqlDbType.Bit).Value = OpcionDePrecio
        microComando.Parameters.Add("@CantidadDeProducto", SqlDbType.Float).Value = CantidadDeProducto
        microComando.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        microComando.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion

        ' TERCERO ABRIMOS LA CONEXION

        AbrirConexion(microConexion)

        ' CUARTO EJECUTAMOS EL COMANDO.

        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function
    ''' <summary>
    ''' Deletes by Lista through sp_BorrarPorcGenerales.
    ''' </summary>
    Public Function BorrarDatosPorcGenerales(ByVal BdD As String, ByVal Srvr As String, ByVal Lista As Integer) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader
        Dim ContadorErrores As Integer = 0

        microConexion = Nothing
        microComando = Nothing
        BaseDeDatos = BdD
        Server = Srvr

        ' PRIMERO ABRIMOS LA CONEXION.

        PrepararConexion(microConexion)

        ' SEGUNDO PREPARAMOS EL COMANDO.

        PrepararComandoPA(microConexion, microComando, "sp_BorrarPorcGenerales")

        ' AGREGAMOS EL PARAMETRO

        microComando.Parameters.Add("@Lista", SqlDbType.Int).Value = Lista

        ' TERCERO ABRIMOS LA CONEXION

        AbrirConexion(microConexion)

        ' CUARTO EJECUTAMOS EL COMANDO.

        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        ' The reader must still be closed after a delete, because it holds the connection.
        Return DataReaderTemporal

    End Function

#End Region

End Class
