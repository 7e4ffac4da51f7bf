''' <summary>
''' Builds a connection string in ConexionAVI from BaseDeDatos and Servidor on construction.
''' </summary>
Friend Class clsConexion

    Public ConexionAVI As String
    Public Sub New()
        ConexionAVI = "Database=" & BaseDeDatos & "; Uid=sa; Pwd=<password>;" & "Server=" & Servidor

    End Sub

End Class
