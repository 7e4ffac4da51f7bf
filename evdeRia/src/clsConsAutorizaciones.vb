Imports System.Data.SqlClient

Public Class clsConsAutorizaciones

    ''' <summary>
    ''' Returns an open reader. This method never closes the connection it opens; the caller must
    ''' close the reader, which also closes its connection.
    ''' </summary>
    Public Function ConsultaAutorizacionesPorGrupo(BdD As String, Srvr As String, Grupo As Integer) As SqlDataReader
    
        Dim ConsAutorizaciones As SqlDataReader

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()
        Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

        ConsAutorizaciones = Nothing
        ConexMod = Nothing
        CmdoMod = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        'Preparamos la conexión 
        PrepararConexion(ConexMod)
        'Preparamos el comando
        PrepararComandoPA(ConexMod, CmdoMod, "sp_AutorizacionesPorGrupo")

        CmdoMod.Parameters.Add("@Grupo", SqlDbType.Int).Value = Grupo

        'Abrimos la conexion
        AbrirConexion(ConexMod)

        ConsAutorizaciones = CmdoMod.ExecuteReader(CommandBehavior.CloseConnection)

        Return ConsAutorizaciones
    End Function

End Class
