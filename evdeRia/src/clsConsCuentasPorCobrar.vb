Imports evdeRia.mdlDefinicionesGlobales
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Receivable lookups. The XACO and XACOP methods return an open SqlDataReader for the caller to
''' close, while DSComprobanteP returns a filled DataSet.
''' </summary>
Public Class clsConsCuentasPorCobrar

    Function ConsultaCuentasPorCobrarXACO(ByVal BdD As String,
                                          ByVal Srvr As String,
                                          ByVal Almacen As Integer,
                                          ByVal Caja As Integer,
                                          ByVal Operacion As Long) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos 
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_ConsultaCuentasPorCobrarXACO")

        '      Preparar parámetros del comando para el procedimiento almacenado
        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        ' Operacion is a Long and is sent as BigInt, so its full 64-bit range reaches the
        ' procedure.
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        '      Extraer un conjunto de registros 
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Function ConsultaCuentasPorCobrarXACOP(ByVal BdD As String,
                                           ByVal Srvr As String,
                                           ByVal Almacen As Integer,
                                           ByVal Caja As Integer,
                                           ByVal Operacion As Long,
                                           ByVal Pago As Integer) As SqlDataReader

        '      Preparar un objeto Connection para la conexión 
        Dim cn As New SqlConnection

        '      Preparar un objeto Command para la consulta 
        Dim cmd As New SqlCommand

        '      Asignar valores nulos a los objetos para la conexión a la 
        '      base y para la consulta 
        cn = Nothing
        cmd = Nothing

        '      Establecer el nombre de la base de datos para la conexión
        BaseDeDatos = BdD

        '      Establecer el nombre del servidor para la conexión
        Server = Srvr

        '      Preparar la conexión con la base de datos 
        PrepararConexion(cn)

        '      Preparar la consulta y adjuntarla a la conexión
        PrepararComandoPA(cn, cmd, "sp_ConsultaCuentasPorCobrarXACOP")

        '      Preparar parámetros del comando para el procedimiento almacenado
        cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        cmd.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = Operacion
        ' Pago is the only key added over ConsultaCuentasPorCobrarXACO; the other three parameters
        ' are identical.
        cmd.Parameters.Add("@Pago", SqlDbType.Int).Value = Pago

        '      Abrir la conexión con la base de datos 
        AbrirConexion(cn)

        '      Extraer un conjunto de registros 
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Function DSComprobanteP(ByVal BDD As String,
                            ByVal SVR As String,
                            ByVal Credito As Integer,
                            ByVal NumeroDeAbono As Integer) As DataSet
        '      Definición de objeto DataSet
        Dim Ds As New DataSet

        '      Objetos para la conexión
        Dim objConn As New SqlConnection

        '      Asignar valores a las propiedades de la conexión
        BaseDeDatos = BDD
        Server = SVR
        ' objConn is only used to build the connection string; the queries run on objconn2 below.
        PrepararConexion(objConn)

        '      Preparar la conexión con la base de datos
        Using objconn2 As New SqlConnection(objConn.ConnectionString)

            '      Definir y preparar un objeto SqlDataAdapter

            Dim da As New SqlDataAdapter
            Dim cmd As New SqlCommand

            cmd.Connection = objconn2
            cmd.CommandType = CommandType.StoredProcedure
            ' Each Fill may run for up to 60 seconds before it times out.
            cmd.CommandTimeout = 60
            cmd.CommandText = "sp_ConsultaCuentasPorCobrarXCredito"

            '      Preparar los parámetros para el procedimiento almacenado sp_ConsultaCuentasPorCobrarXCredito
            cmd.Parameters.Add("@Credito", SqlDbType.Int).Value = Credito

            ' objconn2 is never opened here, so Fill opens it and closes it again when done.
            da.SelectCommand = cmd

            '      Llenar el dataset
            da.Fill(Ds, "Credito")

            ' The same command is reused, so @Credito carries over, and sp_ConsultaPagosXCredito
            ' must accept that parameter.
            cmd.CommandText = "sp_ConsultaPagosXCredito"
            da.SelectCommand = cmd
            da.Fill(Ds, "Pagos")

            ' The DataSet holds the tables "Credito" and "Pagos" and stays usable after the Using
            ' block disposes objconn2.
            Return Ds
        End Using
    End Function
End Class
