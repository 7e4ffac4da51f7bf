Imports evdeRia.mdlDefinicionesGlobales
Imports System.Data.SqlClient

Public Class clsConsFechaHora
    ''' <summary>
    ''' Returns FechaYHora from the first row of sp_ObtenerFechaYHora. With no rows it returns
    ''' Nothing, which for a Date is its zero value, 1/1/0001 00:00:00.
    ''' </summary>
    Function ObtenerFechaYHora(ByVal BdD As String,
                              ByVal Srvr As String) As Date


        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Objeto que se usará para recuperar los datos
        Dim registro As SqlDataReader = Nothing

        '      Definición y asignación de variables 
        Dim FechaYHora As Date = Nothing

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
        PrepararComandoPA(cn, cmd, "sp_ObtenerFechaYHora")

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        Try
            '      Extraer un conjunto de registros 
            registro = cmd.ExecuteReader()

            If registro.HasRows Then
                registro.Read()
                ' Only the first row is read, and CDate fails if the column holds DBNull.
                FechaYHora = CDate(registro!FechaYHora)
            Else
                FechaYHora = Nothing
            End If
            Return FechaYHora
        Finally
            If registro IsNot Nothing Then registro.Close()
            cn.Close()
        End Try
    End Function
End Class
