''' <summary>
''' Each method runs one stored procedure with no parameters and hands back the open reader. Rows
''' come in the order the procedure returns them.
''' </summary>
Public Class clsConsTiposDeMovimiento

#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaTipoDeMovimientoPorNumero
    'Descripción:   	        Consulta los tipos de movimiento ordenados por número
    'Creación-Responsable:      16/07/2003
    'Parámetros                 Base de Datos, Servidor
#End Region
    Public Function ConsultaTipoDeMovimientoPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        ' Both start as Nothing. The preparing calls below must hand back the connection and the
        ' command, or ExecuteReader finds Comando still Nothing.
        Conexion = Nothing
        Comando = Nothing

        ' Set on every call, before PrepararConexion. Keep this order in new methods.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_TipoDeMovimientoPorNumero")
        AbrirConexion(Conexion)

        ' CloseConnection is passed, so closing the reader also closes the connection.
        Return Comando.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
    End Function
#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaTipoDeMovimientoPorNombre
    'Descripción:   	        Consulta los tipos de movimiento ordenados por nombre
    'Creación-Responsable:      16/07/2003
    'Parámetros                 Base de Datos, Servidor
#End Region
    Public Function ConsultaTipoDeMovimientoPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_TipoDeMovimientoPorNombre")
        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

    End Function

End Class
