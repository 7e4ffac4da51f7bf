Imports evdeRia.mdlDefinicionesGlobales
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Invoice lookups. Both methods return an open SqlDataReader that the caller must read and close.
''' </summary>
Public Class clsConsFacturas

    ''' <summary>
    ''' The dates are passed as text, not as Date values, so their format is whatever
    ''' sp_ConsultaFacturasPorFechaYCliente parses. Each is limited to 10 characters, and SqlClient
    ''' cuts anything longer.
    ''' </summary>
    Function ConsultaFacturasPorFechaYCliente(ByVal BdD As String,
                                              ByVal Srvr As String,
                                              ByVal FechaDesde As String,
                                              ByVal FechaHasta As String,
                                              ByVal Cliente As Integer) As SqlDataReader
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
        PrepararComandoPA(cn, cmd, "sp_ConsultaFacturasPorFechaYCliente")

        '      Preparar parámetros del comando para el procedimiento almacenado
        cmd.Parameters.Add("@FechaDesde", SqlDbType.NVarChar, 10).Value = FechaDesde
        cmd.Parameters.Add("@FechaHasta", SqlDbType.NVarChar, 10).Value = FechaHasta
        cmd.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        '      Extraer un conjunto de registros 
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Año is sent as at most 4 characters and Mes as at most 2. The strings go as given, with no
    ''' padding or checks here.
    ''' </summary>
    Function ConsultaFacturasGlobalesPorAñoMes(ByVal BdD As String,
                                               ByVal Srvr As String,
                                               ByVal Año As String,
                                               ByVal Mes As String) As SqlDataReader
        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' cmd is Nothing here, so the command executed below is the one PrepararComandoPA leaves
        ' in cmd.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos 
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_ConsultaFacturasGlobalesPorAñoMes")

        '      Preparar parámetros del comando para el procedimiento almacenado
        cmd.Parameters.Add("@Año", SqlDbType.NVarChar, 4).Value = Año
        cmd.Parameters.Add("@Mes", SqlDbType.NVarChar, 2).Value = Mes

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        '      Extraer un conjunto de registros 
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
