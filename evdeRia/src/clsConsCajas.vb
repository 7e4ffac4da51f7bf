' Returns open SqlDataReader objects from stored procedures that take a warehouse number. One
' further method also takes a register number and an operation date. Each method sets the shared
' BaseDeDatos and Server values and lets PrepararConexion and PrepararComandoPA prepare the
' connection and command. It then adds its parameters, opens the connection with AbrirConexion and
' calls ExecuteReader with CloseConnection. Because the connection is released only through the
' reader, every caller must close each reader it receives.
Imports System.Data.SqlClient

Public Class clsConsCajas

    Public Function ConsultaCajasPorAlmacenYCaja(BdD As String, Srvr As String, Almacen As Integer) As SqlDataReader

        Dim ConsCajas As SqlDataReader

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()
        Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

        ' The initial New objects are discarded at once; from here on ConexMod and CmdoMod depend
        ' on PrepararConexion and PrepararComandoPA setting them, or the Parameters.Add below
        ' fails.
        ConsCajas = Nothing
        ConexMod = Nothing
        CmdoMod = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        'Preparamos la conexión 
        PrepararConexion(ConexMod)
        'Preparamos el comando
        PrepararComandoPA(ConexMod, CmdoMod, "sp_CajasPorAlmacenYCaja")

        ' Parameters are added after PrepararComandoPA has built the command and before
        ' ExecuteReader; adding them after execution would have no effect on this query.
        CmdoMod.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Abrimos la conexion
        AbrirConexion(ConexMod)

        ConsCajas = CmdoMod.ExecuteReader(CommandBehavior.CloseConnection)

        Return ConsCajas
    End Function

    Public Function ConsultaCajasPorNumero(BdD As String, Srvr As String, Almacen As Integer) As SqlDataReader

        Dim ConsCajas As SqlDataReader

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()
        Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

        ConsCajas = Nothing
        ConexMod = Nothing
        CmdoMod = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        'Preparamos la conexión 
        PrepararConexion(ConexMod)
        'Preparamos el comando
        PrepararComandoPA(ConexMod, CmdoMod, "sp_CajasPorNumero")

        CmdoMod.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Abrimos la conexion
        AbrirConexion(ConexMod)

        ConsCajas = CmdoMod.ExecuteReader(CommandBehavior.CloseConnection)

        Return ConsCajas
    End Function

    Public Function ConsultaCajasPorNombre(BdD As String, Srvr As String, Almacen As Integer) As SqlDataReader

        Dim ConsCajas As SqlDataReader

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()
        Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

        ConsCajas = Nothing
        ConexMod = Nothing
        CmdoMod = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        'Preparamos la conexión 
        PrepararConexion(ConexMod)
        'Preparamos el comando
        PrepararComandoPA(ConexMod, CmdoMod, "sp_CajasPorNombre")

        CmdoMod.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Abrimos la conexion
        AbrirConexion(ConexMod)

        ConsCajas = CmdoMod.ExecuteReader(CommandBehavior.CloseConnection)

        Return ConsCajas
    End Function

    Public Function ConsultaCajasPorNombreCorto(BdD As String, Srvr As String, Almacen As Integer) As SqlDataReader

        Dim ConsCajas As SqlDataReader

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()
        Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

        ConsCajas = Nothing
        ConexMod = Nothing
        CmdoMod = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        'Preparamos la conexión 
        PrepararConexion(ConexMod)
        'Preparamos el comando
        PrepararComandoPA(ConexMod, CmdoMod, "sp_CajasPorNombreCorto")

        CmdoMod.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Abrimos la conexion
        AbrirConexion(ConexMod)

        ConsCajas = CmdoMod.ExecuteReader(CommandBehavior.CloseConnection)

        Return ConsCajas
    End Function


    ''' <summary>
    ''' Almacen arrives as Long but is bound as an Int parameter, so it has to lie within the Int
    ''' range to be sent.
    ''' </summary>
    Public Function ConsultaCajasPorAlmacenYNombreDelCajero(BdD As String, Srvr As String, Almacen As Long) As SqlDataReader
        Dim ConsCajas As SqlDataReader

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()
        Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

        ConsCajas = Nothing
        ConexMod = Nothing
        CmdoMod = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        'Preparamos la conexión 
        PrepararConexion(ConexMod)
        'Preparamos el comando
        PrepararComandoPA(ConexMod, CmdoMod, "sp_CajasPorAlmacenYNombreDelCajero")

        CmdoMod.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen

        'Abrimos la conexion
        AbrirConexion(ConexMod)

        ConsCajas = CmdoMod.ExecuteReader(CommandBehavior.CloseConnection)

        Return ConsCajas
    End Function

    ''' <summary>
    ''' The only reader here with three inputs, adding the register number and the operation date to
    ''' the warehouse number.
    ''' </summary>
    Public Function ConsultaEstadoDeLaCaja(BdD As String, Srvr As String, Almacen As Integer, Caja As Integer, FechaDeOperacion As String) As SqlDataReader
        Dim ConsCajas As SqlDataReader

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()
        Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

        ConsCajas = Nothing
        ConexMod = Nothing
        CmdoMod = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        'Preparamos la conexión 
        PrepararConexion(ConexMod)
        'Preparamos el comando
        PrepararComandoPA(ConexMod, CmdoMod, "sp_ConsultaEstadoDeLaCaja")

        CmdoMod.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        CmdoMod.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' FechaDeOperacion is sent as fixed-length text, not a date type. A shorter string is
        ' padded with spaces to ten characters and a longer one is cut to ten, so its format must
        ' match what the procedure compares against.
        CmdoMod.Parameters.Add("@FechaDeOperacion", SqlDbType.Char, 10).Value = FechaDeOperacion

        'Abrimos la conexion
        AbrirConexion(ConexMod)

        ' Until the caller closes this reader, the connection opened above remains in use.
        ConsCajas = CmdoMod.ExecuteReader(CommandBehavior.CloseConnection)

        Return ConsCajas
    End Function

End Class
