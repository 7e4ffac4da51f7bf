Imports evdeRia.mdlDefinicionesGlobales
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Every method here sets the shared BaseDeDatos and Server values, opens a connection and hands
''' back an open SqlDataReader. The caller must read the reader and close it.
''' </summary>
Public Class clsConsClientes
    Function ConsultaClientesPorNumero(ByVal BdD As String,
                                       ByVal Srvr As String) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' cn and cmd are Nothing when they are passed on, so the command executed below is only
        ' the one PrepararComandoPA leaves in cmd. BaseDeDatos and Server must be set before
        ' PrepararConexion, because it gets no other database or server argument.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos 
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_ClientesPorNumero")

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        '      Extraer un conjunto de registros 
        Return EjecutarLector(cmd)
    End Function

    ''' <summary>
    ''' Same steps as the lookup by number; only the procedure name differs.
    ''' </summary>
    Function ConsultaClientesPorNombre(ByVal BdD As String,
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
        PrepararComandoPA(cn, cmd, "sp_ClientesPorNombre")

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        '      Extraer un conjunto de registros 
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Empresa is sent as a SQL int. This is the only method in this class that passes a value to
    ''' its procedure.
    ''' </summary>
    Function ConsultaClientesPorEmpresa(ByVal BdD As String,
                                        ByVal Srvr As String,
                                        ByVal Empresa As Integer) As SqlDataReader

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
        PrepararComandoPA(cn, cmd, "sp_ClientesPorEmpresa")

        '      Llenar parámetros del procedimiento
        cmd.Parameters.Add("@Empresa", SqlDbType.Int).Value = Empresa

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        '      Extraer un conjunto de registros 
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
