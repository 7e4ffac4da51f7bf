' Reads and rewrites the general settings, including the SMTP mail settings, through two stored
' procedures. Neither procedure takes a key parameter, so the procedures alone decide which row is
' read or written. Both methods return a reader that closes its connection when closed.
Imports System.Data.SqlClient
Imports evdeRia.mdlDefinicionesGlobales

Public Class clsMantGenerales
    Public Function ConsultaDatosGenerales(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Dim FaltanGenerales As Integer = 0
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaDatosGenerales")

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    Public Function RegrabarGenerales(ByVal BdD As String, ByVal Srvr As String, ByVal UtilizarMargenDeUtilidad As Boolean, ByVal SeleccionarAlmacen As Boolean, ByVal ServidorDeCorreoSMTP As Object, ByVal UsuarioDeCorreoSMTP As Object, ByVal PasswordDeCorreoSMTP As Object, ByVal PuertoDeCorreoSMTP As Object) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_RegrabarGenerales")

        Comando.Parameters.Add("@UtilizarMargenDeUtilidad", SqlDbType.Bit).Value = UtilizarMargenDeUtilidad
        Comando.Parameters.Add("@PermitirSeleccionarAlmacen", SqlDbType.Bit).Value = SeleccionarAlmacen
        ' Each SMTP value is typed Object and passes through oProcGenerales.ValidaNulosCampoA with
        ' True before binding. All four values, including the port, travel as text of up to 255
        ' characters.
        Comando.Parameters.Add("@ServidorDeCorreoSMTP", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(ServidorDeCorreoSMTP, True)
        Comando.Parameters.Add("@UsuarioDeCorreoSMTP", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(UsuarioDeCorreoSMTP, True)
        Comando.Parameters.Add("@PasswordDeCorreoSMTP", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(PasswordDeCorreoSMTP, True)
        Comando.Parameters.Add("@PuertoDeCorreoSMTP", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(PuertoDeCorreoSMTP, True)

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
End Class
