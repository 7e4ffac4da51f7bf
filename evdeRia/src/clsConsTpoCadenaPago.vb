''' <summary>
''' Returns the rows of sp_TipoCadenaPagoPorNumero or sp_TipoCadenaPagoPorNombre as open data
''' readers. Both methods follow the same steps: they store BaseDeDatos and Server, prepare the
''' connection and the stored-procedure command, open the connection and then execute.
''' </summary>
Public Class clsConsTpoCadenaPago
#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaTCPPorNumero
    'Fecha de Creación:         01/10/2003 19:31
    'Modificación:              20/10/2003
#End Region
    Public Function ConsultaTCPPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        ' Both variables are cleared right after they are created, so the objects that run are the
        ' ones PrepararConexion and PrepararComandoPA supply through their arguments.
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_TipoCadenaPagoPorNumero")
        AbrirConexion(Conexion)

        ' The caller must close this reader. Because of CloseConnection, closing it also closes
        ' the connection opened above.
        Return Comando.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
    End Function
#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaTCPPorNombre
    'Fecha de Creación:         01/10/2003 19:31
    'Modificación:              20/10/2003
#End Region
    Public Function ConsultaTCPPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_TipoCadenaPagoPorNombre")
        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
    End Function

End Class
