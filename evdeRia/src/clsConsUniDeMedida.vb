''' <summary>
''' Returns UnidadDeMedida rows from stored procedures, either as open data readers ordered by name
''' or by number, or as a filled DataSet for a combo. The reader methods set BaseDeDatos and Server,
''' prepare and open a connection, and execute with CloseConnection, which leaves the caller to
''' close the reader. The DataSet method copies the prepared connection string into a connection of
''' its own and disposes that connection before returning.
''' </summary>
Public Class clsConsUniDeMedida
#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaUnidadDeMedidaPorNombre
    'Fecha de Creación:         23/08/2003 19:31
    '-------------------------------------------------------------------------------
#End Region
    Public Function ConsultaUnidadDeMedidaPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        ' These shared values must be set before PrepararConexion runs, and each call replaces the
        ' values left by the previous call.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_UnidadDeMedidaPorNombre")
        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
#Region "Descripción General"
    'Funcion/Procedimiento:     ConsultaUnidadDeMedidaPorNumero
    'Fecha de Creación:         23/08/2003 19:31
    '-------------------------------------------------------------------------------
#End Region
    Public Function ConsultaUnidadDeMedidaPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader

        Dim Conexion As New SqlClient.SqlConnection
        Dim Comando As New SqlClient.SqlCommand

        Conexion = Nothing
        Comando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(Conexion)
        PrepararComandoPA(Conexion, Comando, "sp_UnidadDeMedidaPorNumero")
        AbrirConexion(Conexion)

        Return Comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

#Region "Descripción General"
    'Funcion/Procedimiento:     DSConsultaUnidadDeMedidaPorDescripcion
    'Descripción:   	        Unidad de medida para combo
    'Creación-Responsable:      01/02/2005
    'Parámetros                 BD,Server
    'Validaciones               Ninguna
#End Region
    Public Function DSConsultaUnidadDeMedidaPorDescripcion(ByVal BdD As String, ByVal Srvr As String) As DataSet
        Dim DtSt As New DataSet
        Dim Cnn As New SqlClient.SqlConnection

        BaseDeDatos = BdD
        Server = Srvr

        ' Cnn is never opened; it only carries the connection string that PrepararConexion builds.
        PrepararConexion(Cnn)

        Using CnnConsulta As New SqlClient.SqlConnection(Cnn.ConnectionString)
            Dim Adp As New SqlClient.SqlDataAdapter
            Dim cmdToExecute As New SqlClient.SqlCommand
            cmdToExecute.Connection = CnnConsulta

            cmdToExecute.CommandType = CommandType.StoredProcedure
            cmdToExecute.CommandText = "sp_UnidadDeMedidaPorNombreSAT"

            Adp.SelectCommand = cmdToExecute
            ' Fill opens and closes CnnConsulta on its own and loads the rows into a table named
            ' UdeM.
            Adp.Fill(DtSt, "UdeM")

            ' Returning inside Using still disposes CnnConsulta. The DataSet stays usable because
            ' it holds no connection.
            Return DtSt

        End Using


    End Function

End Class
