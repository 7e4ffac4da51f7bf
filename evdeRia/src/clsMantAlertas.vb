' Runs the stored procedure sp_DatosAlertas for one alert category and returns an open data
' reader; the database and server names passed in are stored in BaseDeDatos and Server before the
' connection is prepared.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports clsProcGenerales
Imports System.Security.Permissions
Imports System.Security
Public Class clsMantAlertas

    Function ConsultaDatosAlertas(ByVal BdD As String, ByVal Srvr As String, ByVal Categoria As Integer) As SqlClient.SqlDataReader
        Dim cnConsultaDetalle As New SqlConnection
        Dim cmConsultaDetalle As New SqlCommand
        Dim contador As Integer = 0

        cnConsultaDetalle = Nothing
        cmConsultaDetalle = Nothing


        ' These assignments remain in effect after the call returns.
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnConsultaDetalle)
        PrepararComandoPA(cnConsultaDetalle, cmConsultaDetalle, "sp_DatosAlertas")

        ' The category is sent as a typed integer parameter, not joined into the command text.
        cmConsultaDetalle.Parameters.Add("@Categoria", SqlDbType.Int).Value = Categoria
        AbrirConexion(cnConsultaDetalle)
        ' The connection stays open for the reader and is closed when the caller closes the
        ' reader.
        ConsultaDatosAlertas = cmConsultaDetalle.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
