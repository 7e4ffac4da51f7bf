Imports evdeRia.mdlDefinicionesGlobales
Imports System.Data.SqlClient

''' <summary>
''' Group lookups. Both methods return an open SqlDataReader for the caller to read and close.
''' </summary>
Public Class clsConsGrupos

    Function GruposPorNumero(ByVal BdD As String,
                             ByVal Srvr As String) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim Conn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim Cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        Conn = Nothing
        ' Conn and Cmd are Nothing here, so the command executed below is the one
        ' PrepararComandoPA leaves in Cmd.
        Cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(Conn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(Conn, Cmd, "sp_GruposPorNumero")

        '      Abrir la conexión con la base de datos
        AbrirConexion(Conn)

        '      Extraer un conjunto de registros
        Return Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Although it is named for descriptions, this method runs sp_GruposPorNombre.
    ''' </summary>
    Function GruposPorDescripcion(ByVal BdD As String,
                                  ByVal Srvr As String) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim Conn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim Cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        Conn = Nothing
        ' BaseDeDatos and Server are shared and must be assigned before PrepararConexion.
        Cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(Conn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(Conn, Cmd, "sp_GruposPorNombre")

        '      Abrir la conexión con la base de datos
        AbrirConexion(Conn)

        '      Extraer un conjunto de registros
        Return Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
