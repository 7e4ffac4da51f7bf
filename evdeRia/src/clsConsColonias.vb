Imports evdeRia.mdlDefinicionesGlobales
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' BaseDeDatos and Server are not locals, so each call overwrites the values any earlier caller
''' set.
''' </summary>
Public Class clsConsColonias

    Function ConsultaColoniasPorNumero(ByVal BdD As String,
                                       ByVal Srvr As String) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' cmd is Nothing here, so ExecuteReader below relies on PrepararComandoPA leaving a
        ' command in it.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_ColoniaPorNumero")

        '      Abrir la conexión con la base de datos
        AbrirConexion(cn)

        '      Extraer un conjunto de registros
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Same steps as ConsultaColoniasPorNumero, but it calls sp_ColoniaPorNombre.
    ''' </summary>
    Function ConsultaColoniasPorNombre(ByVal BdD As String,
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
        PrepararComandoPA(cn, cmd, "sp_ColoniaPorNombre")

        '      Abrir la conexión con la base de datos
        AbrirConexion(cn)

        '      Extraer un conjunto de registros
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' The postal code arrives as an Integer and is sent as text, so leading zeros are lost: 6600
    ''' goes as "6600", not as five digits. The parameter holds at most 5 characters and SqlClient
    ''' cuts longer text to that size, so a value above 99999 is not sent whole.
    ''' </summary>
    Function BuscarColoniasPorCP(ByVal BdD As String,
                                 ByVal Srvr As String,
                                 ByVal CodigoPostal As Integer) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim Conn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim Cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        Conn = Nothing
        Cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(Conn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(Conn, Cmd, "spObtenerColoniasPorCodigoPostal")

        '      Llenar los parametros del procedimiento almacenado
        Cmd.Parameters.Add("@CodigoPostal", SqlDbType.VarChar, 5).Value = CodigoPostal.ToString().Trim()

        '      Abrir la conexión con la base de datos
        AbrirConexion(Conn)

        '      Extraer un conjunto de registros
        Return Cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
