Imports evdeRia.mdlDefinicionesGlobales
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Lookups of movement concepts. Every method returns an open SqlDataReader that the caller must
''' read and close.
''' </summary>
Public Class clsConsConcDeMovto

    Function ConsultaConceptosPorNumero(ByVal BdD As String,
                                        ByVal Srvr As String) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' cn and cmd are Nothing here, so the command run below is only what PrepararComandoPA
        ' leaves in cmd.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_ConceptosDeMovimientoPorNumero")

        '      Abrir la conexión con la base de datos
        AbrirConexion(cn)

        '      Extraer un conjunto de registros
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Function ConsultaConceptosPorNombre(ByVal BdD As String,
                                        ByVal Srvr As String) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_ConceptosDeMovimientoPorNombre")

        '      Abrir la conexión con la base de datos
        AbrirConexion(cn)

        '      Extraer un conjunto de registros
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Function ConsultaConceptosPorTipoDeMovimiento(ByVal BdD As String,
                                                  ByVal Srvr As String,
                                                  ByVal TipoDeMovimiento As Integer) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' The shared BaseDeDatos and Server are overwritten on each call. They must be set before
        ' PrepararConexion, which is given no database or server.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_ConceptosDeMovimientoPorTDM")

        '      Definir los parámetros del procedimiento almacenado
        cmd.Parameters.Add("@TipoDeMovimiento", SqlDbType.Int).Value = TipoDeMovimiento

        '      Abrir la conexión con la base de datos
        AbrirConexion(cn)

        '      Extraer un conjunto de registros
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Both values are sent as SQL ints. Their order in Parameters does not matter because they are
    ''' matched by name, but both names must exist in sp_ConceptosDeMovimientoPorTDMyCDM.
    ''' </summary>
    Function ConsultaConceptosPorTDMyCDM(ByVal BdD As String,
                                         ByVal Srvr As String,
                                         ByVal TipoDeMovimiento As Integer,
                                         ByVal ConceptoDeMovimiento As Integer) As SqlDataReader

        '      Preparar un objeto Connection para la conexión
        Dim miConn As New SqlConnection

        '      Preparar un objeto Command para la consulta
        Dim miCmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la
        '      base y para la consulta
        miConn = Nothing
        miCmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(miConn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(miConn, miCmd, "sp_ConceptosDeMovimientoPorTDMyCDM")

        '      Definir los parámetros del procedimiento almacenado
        miCmd.Parameters.Add("@TipoDeMovimiento", SqlDbType.Int).Value = TipoDeMovimiento
        ' It makes no difference whether parameters are added before or after AbrirConexion; they
        ' only need to be in place when ExecuteReader runs.
        miCmd.Parameters.Add("@ConceptoDeMovimiento", SqlDbType.Int).Value = ConceptoDeMovimiento

        '      Abrir la conexión con la base de datos
        AbrirConexion(miConn)

        '      Extraer un conjunto de registros
        Return EjecutarLector(miCmd)
    End Function
End Class
