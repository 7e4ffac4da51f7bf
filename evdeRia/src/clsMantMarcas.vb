Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

''' <summary>
''' Reads, adds, rewrites and deletes brand records through stored procedures, one method per
''' procedure. Each method stores the given database and server names in the shared BaseDeDatos and
''' Server values before PrepararConexion, so those values outlive the call and the latest call
''' decides them. It then builds the stored-procedure command, adds its parameters, opens the
''' connection and returns a reader opened with CloseConnection. The caller must read and close that
''' reader, which also closes the connection. The brand number is the key for consulting, rewriting
''' and deleting, while adding takes only description, user and date.
''' </summary>
Public Class clsMantMarcas
    ''' <summary>
    ''' Marca is a Long but is sent as SqlDbType.Int. A value outside the Int32 range cannot be
    ''' converted and fails when the command executes.
    ''' </summary>
    Public Function ConsultaDatosMarcas(ByVal BdD As String, ByVal Srvr As String, ByVal Marca As Long) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        ' Both locals are dropped to Nothing at once, so the preparation helpers must supply the
        ' connection and command, or the Parameters.Add call below fails with
        ' NullReferenceException.
        cnn = Nothing
        cmm = Nothing

        ' Set before PrepararConexion so the connection is built for this call's server and
        ' database.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_DatosMarca")

        cmm.Parameters.Add("@Marca", SqlDbType.Int).Value = Marca

        AbrirConexion(cnn)

        ' The connection's lifetime is tied to the reader: a reader that is never closed keeps cnn
        ' open.
        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Here the caller supplies FechaDeActualizacion, unlike the price-list updates, which take the
    ''' local clock. It is sent as text of at most 10 characters.
    ''' </summary>
    Public Function GrabarDatosMarca(ByVal BdD As String, ByVal Srvr As String, ByVal Descripcion As String, ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_GrabarMarca")

        ' VarChar sizes cap the text: Descripcion at 60 characters and Usuario at 15.
        cmm.Parameters.Add("@Descripcion", SqlDbType.VarChar, 60).Value = Descripcion
        cmm.Parameters.Add("@Usuario", SqlDbType.VarChar, 15).Value = UsuarioAGrabar
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.VarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' Marca is Integer here, unlike the Long in ConsultaDatosMarcas, so an out-of-range number
    ''' cannot arrive here as Int32 overflow.
    ''' </summary>
    Public Function RegrabarDatosMarca(ByVal BdD As String, ByVal Srvr As String, ByVal Marca As Integer, ByVal Descripcion As String, ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_RegrabarMarca")

        cmm.Parameters.Add("@Marca", SqlDbType.Int).Value = Marca
        cmm.Parameters.Add("@Descripcion", SqlDbType.VarChar, 60).Value = Descripcion
        cmm.Parameters.Add("@Usuario", SqlDbType.VarChar, 15).Value = UsuarioAGrabar
        ' Same caps as GrabarDatosMarca: an 11-character date string loses its last character
        ' before reaching sp_RegrabarMarca.
        cmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.VarChar, 10).Value = FechaDeActualizacion

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    Public Function BorrarDatosMarca(ByVal BdD As String, ByVal Srvr As String, ByVal Marca As Integer) As SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        cnn = Nothing
        cmm = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)

        PrepararComandoPA(cnn, cmm, "sp_BorrarMarca")

        ' Only the brand number identifies the row to delete, and the reader carries whatever
        ' sp_BorrarMarca returns.
        cmm.Parameters.Add("@Marca", SqlDbType.Int).Value = Marca

        AbrirConexion(cnn)

        Return cmm.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
End Class
