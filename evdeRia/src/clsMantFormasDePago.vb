' Reads payment methods through three stored procedures. Two list them with no parameters and
' differ only in the procedure called, and the third fetches one method by its number. Each
' returns an open SqlDataReader that closes its connection when the caller closes it.
Imports System.Data.SqlClient
Imports evdeRia.mdlDefinicionesGlobales

Public Class clsMantFormasDePago
    ''' <summary>
    ''' No parameters are bound, so which rows return and in what order rests entirely on
    ''' sp_DatosFormasDePagoPorDescripcion.
    ''' </summary>
    Public Function ConsultaFormasDePagoPorDescripcion(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_DatosFormasDePagoPorDescripcion")

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    Public Function ConsultaFormasDePagoPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_DatosFormasDePagoPorNumero")

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
    ''' <summary>
    ''' FormaDePago is the only filter and is bound as a 32-bit Int.
    ''' </summary>
    Public Function ConsultaDatosFormaDePago(ByVal BdD As String, ByVal Srvr As String, ByVal FormaDePago As Integer) As SqlDataReader
        Dim Conexion As New SqlConnection
        Dim Comando As New SqlCommand
        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr

        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_DatosFormaDePago")

        Comando.Parameters.Add("@FormaDePago", SqlDbType.Int).Value = FormaDePago

        AbrirConexion(Conexion)
        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)

    End Function
End Class
