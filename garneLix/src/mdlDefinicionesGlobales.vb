''' <summary>
''' Servidor y base de datos de la siguiente consulta de ucPagos, y la conexión a ellos. El usuario y
''' la contraseña de SQL se leen de los appSettings del programa (UsuarioSQL y PasswordSQL).
''' </summary>
Module mdlDefinicionesGlobales
    Public BDD As String = ""
    Public SRV As String = ""

    ''' <summary>Crea la conexión (sin abrirla) a BDD en SRV.</summary>
    Public Sub PrepararConexion(ByRef cnn As SqlClient.SqlConnection)
        Dim Ajustes = System.Configuration.ConfigurationManager.AppSettings
        cnn = New SqlClient.SqlConnection("Data Source=" & SRV & ";Initial Catalog=" & BDD & _
                                          ";User ID=" & Ajustes("UsuarioSQL") & ";Password=" & Ajustes("PasswordSQL"))
    End Sub
End Module
