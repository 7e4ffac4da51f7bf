Imports evdeRia.mdlDefinicionesGlobales
Imports System.Data.SqlClient

''' <summary>
''' Both methods return an open SqlDataReader over a procedure with no parameters. The caller must
''' read it and close it.
''' </summary>
Public Class clsConsDepartamentos

    Function ConsultaDepartamentosPorNumero(ByVal BdD As String,
                                            ByVal Srvr As String) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' cmd is Nothing here, so the command executed below is the one PrepararComandoPA stores.
        ' BaseDeDatos and Server are shared and must be set before PrepararConexion.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_DepartamentosPorNumero")

        '      Abrir la conexión con la base de datos
        AbrirConexion(cn)

        '      Extraer un conjunto de registros
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Same steps as the lookup by number, but it calls sp_DepartamentosPorNombre.
    ''' </summary>
    Function ConsultaDepartamentosPorNombre(ByVal BdD As String,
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
        PrepararComandoPA(cn, cmd, "sp_DepartamentosPorNombre")

        '      Abrir la conexión con la base de datos
        AbrirConexion(cn)

        '      Extraer un conjunto de registros
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
