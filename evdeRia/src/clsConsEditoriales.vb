Imports evdeRia.mdlDefinicionesGlobales
Imports System.Data.SqlClient

''' <summary>
''' Publisher lookups. Each method returns an open SqlDataReader that the caller must read through
''' and close.
''' </summary>
Public Class clsConsEditoriales

    Function ConsultaEditorialesPorNumero(ByVal BdD As String,
                                          ByVal Srvr As String) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' cmd starts out as Nothing, so whatever PrepararComandoPA leaves in it is what runs
        ' below.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_EditorialesPorNumero")

        '      Abrir la conexión con la base de datos
        AbrirConexion(cn)

        '      Extraer un conjunto de registros
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Function ConsultaEditorialesPorNombre(ByVal BdD As String,
                                          ByVal Srvr As String) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        ' These assignments change shared values. They must come before PrepararConexion, and they
        ' also affect later calls that rely on those values.
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_EditorialesPorNombre")

        '      Abrir la conexión con la base de datos
        AbrirConexion(cn)

        '      Extraer un conjunto de registros
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
