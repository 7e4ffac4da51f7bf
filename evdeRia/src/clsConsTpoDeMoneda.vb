''' <summary>
''' Reads TiposDeMoneda data through stored procedures: lists ordered by number or by name, a
''' DataSet for a combo, the rows for one TipoDeMoneda code, and the rows for one operation
''' identified by Almacen, Caja and Operacion. The reader methods share one sequence: set
''' BaseDeDatos and Server, PrepararConexion, PrepararComandoPA, add any parameters, AbrirConexion,
''' then ExecuteReader with CloseConnection. They leave the open reader for the caller to close.
''' DSConsultaTiposDeMonedaPorDescripcion instead copies the prepared connection string into a
''' connection of its own and fills a disconnected DataSet, so no connection stays open after it
''' returns.
''' </summary>
Public Class clsConsTpoDeMoneda

#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaTiposDeMonedaPorNumero
    'Fecha de Creación:         28/06/2003 19:31
    '-------------------------------------------------------------------------------
#End Region
    Public Function ConsultaTiposDeMonedaPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_TiposDeMonedaPorNumero")
        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaTiposDeMonedaPorNombre
    'Fecha de Creación:         28/06/2003 19:31
    '-------------------------------------------------------------------------------
#End Region
    Public Function ConsultaTiposDeMonedaPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_TiposDeMonedaPorNombre")
        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
#Region "Descripción General"
    'Funcion/Procedimiento:     DSConsultaTiposDeMonedaPorDescripcion
    'Descripción:   	        Combo de tipos de moneda
    'Creación-Responsable:      01/02/2005
    'Parámetros                 BD,Server
    'Validaciones               Ninguna
#End Region
    Public Function DSConsultaTiposDeMonedaPorDescripcion(ByVal BdD As String, ByVal Srvr As String) As DataSet
        Dim DtSt As New DataSet
        Dim Cnn As New SqlClient.SqlConnection

        BaseDeDatos = BdD
        Server = Srvr

        ' Cnn only supplies the connection string that PrepararConexion builds; it is never opened
        ' here.
        PrepararConexion(Cnn)

        ' Using disposes CnnConsulta on exit. The DataSet keeps its rows after that because it
        ' holds no connection.
        Using CnnConsulta As New SqlClient.SqlConnection(Cnn.ConnectionString)
            Dim Adp As New SqlClient.SqlDataAdapter
            Dim cmdToExecute As New SqlClient.SqlCommand
            cmdToExecute.Connection = CnnConsulta

            cmdToExecute.CommandType = CommandType.StoredProcedure
            cmdToExecute.CommandText = "sp_TiposDeMonedaPorDescripcionSAT"

            Adp.SelectCommand = cmdToExecute
            ' Fill opens the closed connection itself, closes it afterward and loads the rows into
            ' a table named TdeM. No procedure parameters are sent.
            Adp.Fill(DtSt, "TdeM")

        End Using

        Return DtSt
    End Function

#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaDatosTiposDeMoneda
    'Fecha de Creación:         15/02/2003 19:31
    '-------------------------------------------------------------------------------
#End Region
    Public Function ConsultaDatosTiposDeMoneda(ByVal BdD As String, ByVal Srvr As String, ByVal TipoDeMoneda As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_ConsultaHistorialTipoDeCambioTDM")

        ' The parameter is NChar with size 3, so at most three characters of TipoDeMoneda are sent
        ' and a longer code is cut.
        Comando.Parameters.Add("@TipoDeMoneda", SqlDbType.NChar, 3).Value = TipoDeMoneda

        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaDatosTipoDeCambio
    'Entradas:                  Almacen, Caja, No. De Operación
    'Fecha de Creación:         01/04/2006
    'Modificación:              14/04/2006
#End Region
    Public Function ConsultaDatosTipoDeCambio(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long) As SqlClient.SqlDataReader
        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_DatosTipoDeCambioTDM")

        ' Operacion is a Long and is sent as BigInt, so its full 64-bit range is accepted. Almacen
        ' and Caja go as 32-bit Int.
        Comando.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Comando.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Comando.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
