' Runs sp_ConsultaParametrosGenerales with no parameters, using the shared BaseDeDatos/Server
' members and the same prepare, open and execute sequence as the other maintenance classes.
Imports System.Data.SqlClient
Imports clsProcGenerales
Public Class clsMantParametrosGenerales

    Public Function ConsultaParametrosGenerales(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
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

        PrepararComandoPA(microConexion, microComando, "sp_ConsultaParametrosGenerales")

        ' TERCERO ABRIMOS LA CONEXION

        AbrirConexion(microConexion)

        ' CUARTO EJECUTAMOS EL COMANDO.

        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        ' Because of CloseConnection, the connection stays open until the caller closes this
        ' reader.
        Return DataReaderTemporal

    End Function

End Class
