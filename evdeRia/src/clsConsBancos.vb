' Returns open SqlDataReader objects over bank data, one method per stored procedure, neither
' taking parameters. Each method sets the shared BaseDeDatos and Server values and has
' PrepararConexion and PrepararComandoPA prepare the connection and command. It then opens the
' connection and runs ExecuteReader with CloseConnection. The connection therefore stays open
' until the caller closes the returned reader.
Imports System.Data.SqlClient

Public Class clsConsBancos

    Public Function ConsultaBancosPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim ConsBancos As SqlDataReader

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()
        Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

        ' Both references are cleared here; the calls below only work if the preparation calls
        ' hand back usable objects through these variables.
        ConsBancos = Nothing
        ConexMod = Nothing
        CmdoMod = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        'Preparamos la conexión 
        PrepararConexion(ConexMod)
        'Preparamos el comando
        PrepararComandoPA(ConexMod, CmdoMod, "sp_BancosPorNumero")

        'Abrimos la conexion
        AbrirConexion(ConexMod)

        ConsBancos = CmdoMod.ExecuteReader(CommandBehavior.CloseConnection)

        Return ConsBancos
    End Function

    ''' <summary>
    ''' This method differs from the one above only in the procedure it runs.
    ''' </summary>
    Public Function ConsultaBancosPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim ConsBancos As SqlDataReader

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()
        Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

        ConsBancos = Nothing
        ConexMod = Nothing
        CmdoMod = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        'Preparamos la conexión 
        PrepararConexion(ConexMod)
        'Preparamos el comando
        PrepararComandoPA(ConexMod, CmdoMod, "sp_BancosPorNombre")

        'Abrimos la conexion
        AbrirConexion(ConexMod)

        ConsBancos = CmdoMod.ExecuteReader(CommandBehavior.CloseConnection)

        Return ConsBancos
    End Function

End Class
