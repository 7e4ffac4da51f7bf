' Wraps four stored procedures that read, insert, update and delete a presentation record. Each
' method follows the same sequence: store the database and server names in outside variables, let
' the preparation helpers build the connection and a stored-procedure command, add typed
' parameters, open the connection and return a data reader. Because each reader is opened with
' CommandBehavior.CloseConnection, the connection stays open until the caller closes the reader,
' so every caller owns that cleanup.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient

Public Class clsMantPresentaciones
    ''' <summary>
    ''' Returns an open reader over whatever sp_DatosPresentacion produces for the given integer,
    ''' and the caller must read and then close it.
    ''' </summary>
    Public Function ConsultaDatosPresentaciones(ByVal BdD As String, ByVal Srvr As String,
                                                ByVal Presentacion As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        ' The instances created above are dropped here. The code that follows depends on
        ' PrepararConexion and PrepararComandoPA to supply the connection and command, since
        ' cmm.Parameters is used right after.
        cnn = Nothing
        cmm = Nothing

        ' These names are declared outside this class and are set before PrepararConexion is
        ' called. They stay set after the call returns, so any other code reading them sees the
        ' last values passed in.
        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_DatosPresentacion")
        cmm.Parameters.Add("@Presentacion", SqlDbType.Int).Value = Presentacion

        AbrirConexion(cnn)
        ' CloseConnection ties the connection's lifetime to the returned reader, so if the caller
        ' never closes the reader the connection stays open.
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    Public Function GrabarDatosPresentacion(ByVal BdD As String, ByVal Srvr As String, ByVal Descripcion As String,
                                                ByVal PermiteFracciones As Boolean, ByVal PermitirCambiarCantidadDeProducto As Boolean,
                                                ByVal PermitirCambiarImporteDelProducto As Boolean, ByVal PermitirCambiarDescripcionDelProducto As Boolean,
                                                ByVal UsuarioAGrabar As String, FechaDeActualizacion As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_GrabarPresentacion")
        ' Because each string parameter has an explicit size, SqlClient truncates longer values to
        ' 60, 15 and 10 characters instead of failing. For example, a 70-character description is
        ' sent as its first 60 characters.
        cmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 60).Value = Descripcion
        cmm.Parameters.Add("@PermiteFracciones", SqlDbType.Bit).Value = PermiteFracciones
        cmm.Parameters.Add("@PermitirCambiarCantidadDeProducto", SqlDbType.Bit).Value = PermitirCambiarCantidadDeProducto
        cmm.Parameters.Add("@PermitirCambiarImporteDelProducto", SqlDbType.Bit).Value = PermitirCambiarImporteDelProducto
        cmm.Parameters.Add("@PermitirCambiarDescripcionDelProducto", SqlDbType.Bit).Value = PermitirCambiarDescripcionDelProducto
        cmm.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = UsuarioAGrabar
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function RegrabarDatosPresentacion(ByVal BdD As String, ByVal Srvr As String, ByVal Presentacion As Integer, ByVal Descripcion As String,
                                                ByVal PermiteFracciones As Boolean, ByVal PermitirCambiarCantidadDeProducto As Boolean,
                                                ByVal PermitirCambiarImporteDelProducto As Boolean, ByVal PermitirCambiarDescripcionDelProducto As Boolean,
                                                ByVal UsuarioAGrabar As String, FechaDeActualizacion As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_RegrabarPresentacion")
        ' The parameter list matches GrabarDatosPresentacion, with the leading @Presentacion
        ' integer as the only difference, and the same 60, 15 and 10 character truncation applies.
        cmm.Parameters.Add("@Presentacion", SqlDbType.Int).Value = Presentacion
        cmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 60).Value = Descripcion
        cmm.Parameters.Add("@PermiteFracciones", SqlDbType.Bit).Value = PermiteFracciones
        cmm.Parameters.Add("@PermitirCambiarCantidadDeProducto", SqlDbType.Bit).Value = PermitirCambiarCantidadDeProducto
        cmm.Parameters.Add("@PermitirCambiarImporteDelProducto", SqlDbType.Bit).Value = PermitirCambiarImporteDelProducto
        cmm.Parameters.Add("@PermitirCambiarDescripcionDelProducto", SqlDbType.Bit).Value = PermitirCambiarDescripcionDelProducto
        cmm.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = UsuarioAGrabar
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function BorrarDatosPresentacion(ByVal BdD As String, ByVal Srvr As String,
                                                ByVal Presentacion As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_BorrarPresentacion")
        cmm.Parameters.Add("@Presentacion", SqlDbType.Int).Value = Presentacion

        AbrirConexion(cnn)
        ' A reader is returned even when the procedure yields no rows, and it must still be closed
        ' to release the connection.
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
End Class
