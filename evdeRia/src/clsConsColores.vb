Imports evdeRia.mdlDefinicionesGlobales
Imports System.Data.SqlClient

''' <summary>
''' Each method returns an open SqlDataReader over a procedure that takes no parameters. The caller
''' must read it and close it.
''' </summary>
Public Class clsConsColores

    Function ConsultaColoresPorNumero(ByVal BdD As String,
                                      ByVal Srvr As String) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' cmd is set to Nothing before use, so the command executed below is whatever
        ' PrepararComandoPA stores in cmd.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_ColoresPorNumero")

        '      Abrir la conexión con la base de datos
        AbrirConexion(cn)

        '      Extraer un conjunto de registros
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Function ConsultaColoresPorNombre(ByVal BdD As String,
                                      ByVal Srvr As String) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' BaseDeDatos and Server are shared, not local. They must be assigned before
        ' PrepararConexion, and they keep these values after the call returns.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_ColoresPorNombre")

        '      Abrir la conexión con la base de datos
        AbrirConexion(cn)

        '      Extraer un conjunto de registros
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
