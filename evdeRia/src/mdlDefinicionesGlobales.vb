''' <summary>
''' Lo que comparten las clases de evdeRia: el servidor y la base de datos de la siguiente llamada,
''' y la preparación de conexiones y comandos. El usuario y la contraseña de SQL se leen de los
''' appSettings del programa (UsuarioSQL y PasswordSQL).
''' </summary>
Module mdlDefinicionesGlobales
    Public BaseDeDatos As String
    Public Server As String
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales

    ''' <summary>
    ''' Cadena de conexión a la base de datos BdD en Server, con el usuario de los ajustes.
    ''' </summary>
    Public Function CadenaDeConexion(ByVal BdD As String) As String
        Dim Ajustes = System.Configuration.ConfigurationManager.AppSettings
        Return "Data Source=" & Server & ";Initial Catalog=" & BdD & _
               ";User ID=" & Ajustes("UsuarioSQL") & ";Password=" & Ajustes("PasswordSQL")
    End Function

    ''' <summary>
    ''' Crea la conexión (sin abrirla) a BaseDeDatos en Server.
    ''' </summary>
    Public Sub PrepararConexion(ByRef cnn As SqlClient.SqlConnection)
        cnn = New SqlClient.SqlConnection(CadenaDeConexion(BaseDeDatos))
    End Sub

    Public Sub PrepararConexion(ByRef cnn As OleDb.OleDbConnection)
        cnn = New OleDb.OleDbConnection("Provider=SQLOLEDB;" & CadenaDeConexion(BaseDeDatos))
    End Sub

    ''' <summary>
    ''' Crea la conexión (sin abrirla) al catálogo del SAT, la base SAT en Server.
    ''' </summary>
    Public Sub PrepararConexionSAT(ByRef cnn As SqlClient.SqlConnection)
        cnn = New SqlClient.SqlConnection(CadenaDeConexion("SAT"))
    End Sub

    ''' <summary>
    ''' Crea el comando del procedimiento almacenado sobre cnn, con el parámetro @RETURN_VALUE.
    ''' </summary>
    Public Sub PrepararComandoPA(ByVal cnn As SqlClient.SqlConnection, ByRef cmd As SqlClient.SqlCommand, ByVal Procedimiento As String)
        cmd = New SqlClient.SqlCommand(Procedimiento, cnn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@RETURN_VALUE", SqlDbType.Int).Direction = ParameterDirection.ReturnValue
    End Sub

    Public Sub AbrirConexion(ByVal cnn As SqlClient.SqlConnection)
        cnn.Open()
    End Sub

    Public Sub CerrarConexion(ByVal cnn As SqlClient.SqlConnection)
        cnn.Close()
    End Sub

    ''' <summary>
    ''' Ejecuta el comando y devuelve su lector, que al cerrarse cierra la conexión del comando. Si la
    ''' ejecución falla, cierra la conexión y deja pasar el error.
    ''' </summary>
    Public Function EjecutarLector(ByVal cmd As SqlClient.SqlCommand) As SqlClient.SqlDataReader
        Try
            Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Catch
            cmd.Connection.Close()
            Throw
        End Try
    End Function
End Module
