' Wraps four stored procedures that read, add, update and delete a size record. Each method runs
' the same steps: write the server and database names into BaseDeDatos and Server, let
' PrepararConexion and PrepararComandoPA supply the connection and the procedure command, add
' typed parameters, open with AbrirConexion, then return what EjecutarLector gives back without
' reading it. BaseDeDatos and Server are rewritten on every call, so they hold whatever the latest
' call set.
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlCommand

''' <summary>
''' Each method makes its own connection and command and runs one stored procedure. Every method
''' returns an open SqlDataReader that closes its connection when the reader is closed, so the
''' caller owns the reader and must close it.
''' </summary>
Public Class clsMantTallas

    'Esta función devuelve los datos de una talla
    Function ConsultaDatosTallas(BdD As String,
                          Srvr As String,
                          Talla As Int64) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        ' The objects created in the declarations are replaced. From here on the method works with
        ' whatever PrepararConexion and PrepararComandoPA put into these two variables.
        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        ' BaseDeDatos and Server are not locals, so this assignment changes values seen outside
        ' the method. They are set before PrepararConexion runs.
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_DatosTalla")

        ' Talla arrives as Int64 but is sent as SQL int, so it must fit the 32-bit range, up to
        ' 2,147,483,647.
        AVIRWTrnCmm.Parameters.Add("@Talla", SqlDbType.Int).Value = Talla
        AbrirConexion(AVIRWTrnCnn)

        Registros = EjecutarLector(AVIRWTrnCmm)

        Return Registros

    End Function


    'Esta función Graba los datos de una talla
    Function GrabarDatosTalla(BdD As String,
                              Srvr As String,
                              Descripcion As String,
                              UsuarioAGrabar As String,
                              FechaDeActualizacion As String) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_GrabarTalla")

        ' Strings longer than the declared sizes are cut when sent: a 75-character description
        ' reaches the procedure as its first 60 characters, and a 20-character user as its first
        ' 15.
        AVIRWTrnCmm.Parameters.Add("@Descripcion", SqlDbType.VarChar, 60).Value = Descripcion
        AVIRWTrnCmm.Parameters.Add("@Usuario", SqlDbType.VarChar, 15).Value = UsuarioAGrabar
        AVIRWTrnCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.VarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(AVIRWTrnCnn)

        Registros = EjecutarLector(AVIRWTrnCmm)

        Return Registros

    End Function

    'Esta función regraba los datos de una talla
    Function RegrabarDatosTalla(BdD As String,
                              Srvr As String,
                              Talla As Int32,
                              Descripcion As String,
                              UsuarioAGrabar As String,
                              FechaDeActualizacion As String) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_RegrabarTalla")

        ' Unlike GrabarDatosTalla, the size number is sent so the procedure can tell which record
        ' to update. The other three parameters match GrabarDatosTalla in name, type and size.
        AVIRWTrnCmm.Parameters.Add("@Talla", SqlDbType.Int).Value = Talla
        AVIRWTrnCmm.Parameters.Add("@Descripcion", SqlDbType.VarChar, 60).Value = Descripcion
        AVIRWTrnCmm.Parameters.Add("@Usuario", SqlDbType.VarChar, 15).Value = UsuarioAGrabar
        AVIRWTrnCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.VarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(AVIRWTrnCnn)

        Registros = EjecutarLector(AVIRWTrnCmm)

        Return Registros

    End Function

    'Esta función Borrar los datos de una talla
    Function BorrarDatosTalla(BdD As String,
                                Srvr As String,
                                Talla As Int32) As SqlClient.SqlDataReader

        Dim Registros As SqlClient.SqlDataReader
        Dim AVIRWTrnCnn As New SqlClient.SqlConnection
        Dim AVIRWTrnCmm As New SqlClient.SqlCommand

        AVIRWTrnCnn = Nothing
        AVIRWTrnCmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(AVIRWTrnCnn)

        PrepararComandoPA(AVIRWTrnCnn, AVIRWTrnCmm, "sp_BorrarTalla")

        AVIRWTrnCmm.Parameters.Add("@Talla", SqlDbType.Int).Value = Talla

        AbrirConexion(AVIRWTrnCnn)

        ' The result is handed back unread, so any rows or messages from sp_BorrarTalla are for
        ' the caller to read.
        Registros = EjecutarLector(AVIRWTrnCmm)

        Return Registros

    End Function

End Class
