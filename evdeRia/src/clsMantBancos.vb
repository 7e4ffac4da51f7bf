' Reads, inserts, updates and deletes bank records, and reads the credit-note issuer. Each method
' points BaseDeDatos and Server at the given database and server, then prepares a connection and a
' stored-procedure command and binds typed parameters. Only after that does it open the connection
' and execute. The insert and the update send the same nineteen parameters in the same order, with
' the same types and sizes, so a change to one list must be matched in the other. The insert
' returns through EjecutarLector rather than calling ExecuteReader directly.
Imports System.Data.SqlClient

''' <summary>
''' Bank records go to SQL Server through stored procedures. Every method opens its own connection
''' and returns the live reader. CommandBehavior.CloseConnection is passed, so closing the reader
''' also closes the connection.
''' </summary>
Public Class clsMantBancos

    Public Function ConsultaDatosBanco(ByVal BdD As String, ByVal Srvr As String, ByVal Banco As String) As SqlClient.SqlDataReader
        Dim CN As New SqlClient.SqlConnection
        Dim CMD As New SqlClient.SqlCommand
        ' The objects made by New are discarded here, so CN and CMD can be used below only because
        ' PrepararConexion and PrepararComandoPA assign them.
        CN = Nothing : CMD = Nothing
        ' These values are set before PrepararConexion runs. They are not declared in this class
        ' and keep these values after the method returns.
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(CN)
        PrepararComandoPA(CN, CMD, "sp_DatosBanco")

        ' Here the bank code is a string of at most three characters, unlike the Integer used by
        ' the other methods. Because the size is explicit, a longer value such as "1234" is cut to
        ' "123" before it reaches the procedure.
        CMD.Parameters.Add("@Banco", SqlDbType.NVarChar, 3).Value = Banco
        AbrirConexion(CN)
        Return CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ConsultaEmisorDeNotasDeCredito(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim CN As New SqlClient.SqlConnection
        Dim CMD As New SqlClient.SqlCommand
        CN = Nothing : CMD = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(CN)
        PrepararComandoPA(CN, CMD, "sp_EmisorDeNotasDeCredito")

        ' No parameters are bound, so the procedure is called with none.
        AbrirConexion(CN)
        Return CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function GrabarDatosBanco(ByVal BdD As String, ByVal Srvr As String, _
                             ByVal Banco As Integer, _
                             ByVal Descripcion As String, _
                             ByVal RequiereValidacionLocal As Integer, _
                             ByVal Direccion As Object, _
                             ByVal Telefono1 As Object, _
                             ByVal ExtensionTelefono1 As Integer, _
                             ByVal Telefono2 As Object, _
                             ByVal ExtensionTelefono2 As Integer, _
                             ByVal Telefono3 As Object, _
                             ByVal ExtensionTelefono3 As Integer, _
                             ByVal Fax As Object, _
                             ByVal Contacto1 As Object, _
                             ByVal Contacto2 As Object, _
                             ByVal Contacto3 As Object, _
                             ByVal Contacto4 As Object, _
                             ByVal CorreoElectronico As Object, _
                             ByVal PaginaWEB As Object, _
                             ByVal UsuarioAGrabar As Object, _
                             ByVal FechaDeActualizacion As Object) As SqlClient.SqlDataReader
        Dim CN As New SqlClient.SqlConnection
        Dim CMD As New SqlClient.SqlCommand
        CN = Nothing : CMD = Nothing
        BaseDeDatos = BdD : Server = Srvr

        PrepararConexion(CN)
        PrepararComandoPA(CN, CMD, "sp_GrabarBanco")

        CMD.Parameters.Add("@Banco", SqlDbType.Int).Value = Banco
        ' NChar sizes act as caps. A 45-character description is sent as its first 40 characters;
        ' the cap is 60 for address, contacts, mail and web page, 15 for phones, fax and user, and
        ' 10 for the date.
        CMD.Parameters.Add("@Descripcion", SqlDbType.NChar, 40).Value = Descripcion
        ' An Integer bound to a Bit parameter is converted to a boolean, so 0 is sent as 0 and any
        ' nonzero value, for example 2, is sent as 1.
        CMD.Parameters.Add("@RequiereValidacionLocal", SqlDbType.Bit).Value = RequiereValidacionLocal
        ' The Object-typed fields accept DBNull.Value to send SQL NULL. A value of Nothing leaves
        ' the parameter unsent, which fails if the procedure has no default for it.
        CMD.Parameters.Add("@Direccion", SqlDbType.NChar, 60).Value = Direccion
        CMD.Parameters.Add("@Telefono1", SqlDbType.NChar, 15).Value = Telefono1
        ' Extensions are plain Integers and cannot carry NULL, so a missing extension arrives as
        ' whatever number the caller passes, such as 0.
        CMD.Parameters.Add("@ExtensionTelefono1", SqlDbType.Int).Value = ExtensionTelefono1
        CMD.Parameters.Add("@Telefono2", SqlDbType.NChar, 15).Value = Telefono2
        CMD.Parameters.Add("@ExtensionTelefono2", SqlDbType.Int).Value = ExtensionTelefono2
        CMD.Parameters.Add("@Telefono3", SqlDbType.NChar, 15).Value = Telefono3
        CMD.Parameters.Add("@ExtensionTelefono3", SqlDbType.Int).Value = ExtensionTelefono3
        CMD.Parameters.Add("@Fax", SqlDbType.NChar, 15).Value = Fax
        CMD.Parameters.Add("@Contacto1", SqlDbType.NChar, 60).Value = Contacto1
        CMD.Parameters.Add("@Contacto2", SqlDbType.NChar, 60).Value = Contacto2
        CMD.Parameters.Add("@Contacto3", SqlDbType.NChar, 60).Value = Contacto3
        CMD.Parameters.Add("@Contacto4", SqlDbType.NChar, 60).Value = Contacto4
        CMD.Parameters.Add("@CorreoElectronico", SqlDbType.NChar, 60).Value = CorreoElectronico
        CMD.Parameters.Add("@PaginaWeb", SqlDbType.NChar, 60).Value = PaginaWEB
        CMD.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        ' The update date is sent as text of up to ten characters, not as a date type, so its
        ' format is whatever string the caller builds.
        CMD.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion

        AbrirConexion(CN)
        ' Unlike the other methods, execution goes through EjecutarLector, so how the connection
        ' gets closed depends on that helper rather than on a flag set here.
        Return EjecutarLector(CMD)
    End Function

    Public Function RegrabarDatosBanco(ByVal BdD As String, ByVal Srvr As String, _
                             ByVal Banco As Integer, _
                             ByVal Descripcion As String, _
                             ByVal RequiereValidacionLocal As Integer, _
                             ByVal Direccion As Object, _
                             ByVal Telefono1 As Object, _
                             ByVal ExtensionTelefono1 As Integer, _
                             ByVal Telefono2 As Object, _
                             ByVal ExtensionTelefono2 As Integer, _
                             ByVal Telefono3 As Object, _
                             ByVal ExtensionTelefono3 As Integer, _
                             ByVal Fax As Object, _
                             ByVal Contacto1 As Object, _
                             ByVal Contacto2 As Object, _
                             ByVal Contacto3 As Object, _
                             ByVal Contacto4 As Object, _
                             ByVal CorreoElectronico As Object, _
                             ByVal PaginaWEB As Object, _
                             ByVal UsuarioAGrabar As Object, _
                             ByVal FechaDeActualizacion As Object) As SqlClient.SqlDataReader
        Dim CN As New SqlClient.SqlConnection
        Dim CMD As New SqlClient.SqlCommand
        CN = Nothing : CMD = Nothing
        BaseDeDatos = BdD : Server = Srvr

        PrepararConexion(CN)
        PrepararComandoPA(CN, CMD, "sp_RegrabarBanco")

        CMD.Parameters.Add("@Banco", SqlDbType.Int).Value = Banco
        CMD.Parameters.Add("@Descripcion", SqlDbType.NChar, 40).Value = Descripcion
        CMD.Parameters.Add("@RequiereValidacionLocal", SqlDbType.Bit).Value = RequiereValidacionLocal
        CMD.Parameters.Add("@Direccion", SqlDbType.NChar, 60).Value = Direccion
        CMD.Parameters.Add("@Telefono1", SqlDbType.NChar, 15).Value = Telefono1
        CMD.Parameters.Add("@ExtensionTelefono1", SqlDbType.Int).Value = ExtensionTelefono1
        CMD.Parameters.Add("@Telefono2", SqlDbType.NChar, 15).Value = Telefono2
        CMD.Parameters.Add("@ExtensionTelefono2", SqlDbType.Int).Value = ExtensionTelefono2
        CMD.Parameters.Add("@Telefono3", SqlDbType.NChar, 15).Value = Telefono3
        CMD.Parameters.Add("@ExtensionTelefono3", SqlDbType.Int).Value = ExtensionTelefono3
        CMD.Parameters.Add("@Fax", SqlDbType.NChar, 15).Value = Fax
        CMD.Parameters.Add("@Contacto1", SqlDbType.NChar, 60).Value = Contacto1
        CMD.Parameters.Add("@Contacto2", SqlDbType.NChar, 60).Value = Contacto2
        CMD.Parameters.Add("@Contacto3", SqlDbType.NChar, 60).Value = Contacto3
        CMD.Parameters.Add("@Contacto4", SqlDbType.NChar, 60).Value = Contacto4
        CMD.Parameters.Add("@CorreoElectronico", SqlDbType.NChar, 60).Value = CorreoElectronico
        CMD.Parameters.Add("@PaginaWeb", SqlDbType.NChar, 60).Value = PaginaWEB
        CMD.Parameters.Add("@Usuario", SqlDbType.NChar, 15).Value = UsuarioAGrabar
        CMD.Parameters.Add("@FechaDeActualizacion", SqlDbType.NChar, 10).Value = FechaDeActualizacion

        AbrirConexion(CN)
        ' The caller owns the reader and must close it. An error raised by the procedure can
        ' surface here from ExecuteReader or later while reading.
        Return CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function BorrarDatosBanco(ByVal BdD As String, ByVal Srvr As String, _
                                     ByVal Banco As Integer) As SqlClient.SqlDataReader
        Dim CN As New SqlClient.SqlConnection
        Dim CMD As New SqlClient.SqlCommand
        CN = Nothing : CMD = Nothing
        BaseDeDatos = BdD : Server = Srvr

        PrepararConexion(CN)
        PrepararComandoPA(CN, CMD, "sp_BorrarBanco")

        ' Only the bank number is sent, so that single integer is all that identifies the row to
        ' delete.
        CMD.Parameters.Add("@Banco", SqlDbType.Int).Value = Banco

        AbrirConexion(CN)
        ' Even for a deletion a reader is returned, and it keeps the connection open until the
        ' caller closes it.
        Return CMD.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
