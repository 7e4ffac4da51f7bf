' Gives one method per stored procedure for the Pais, Estado, Municipio, Colonia and Localidad
' catalogs and for addenda tied to a Cliente, covering both lookups and writes. Every method
' except ObtenerDSColoniasPorEstadoYMunicipio runs the same sequence. It copies BdD and Srvr into
' the shared BaseDeDatos and Server members, calls PrepararConexion, then calls PrepararComandoPA
' with the procedure name. It then adds typed parameters, calls AbrirConexion and returns
' ExecuteReader opened with CommandBehavior.CloseConnection. The returned reader carries the open
' connection, so the caller must close it, including after writes.
' ObtenerDSColoniasPorEstadoYMunicipio instead opens its own connection in a Using block and
' returns a filled, disconnected DataSet.
Imports System.Data.SqlClient

Public Class clsMantPEMCL

#Region "FUNCIONES PARA ARBOL DE PAISES, ESTADOS Y MUNICIPIOS DEL CLIENTE. "

    ''' <summary>
    ''' Lists what spObtenerPaises returns; there is no filter, so only BdD and Srvr vary between
    ''' calls.
    ''' </summary>
    Public Function ObtenerPaises(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        ' Both variables are Nothing from here on, so the Parameters and ExecuteReader calls below
        ' depend on PrepararConexion and PrepararComandoPA filling them in, and the objects built
        ' on the Dim lines are discarded. BaseDeDatos and Server are not local: every call
        ' overwrites them, so they hold the latest call's values.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "spObtenerPaises")

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        ' ExecuteReader runs the procedure here. With CloseConnection, closing or disposing the
        ' returned reader also closes the connection, and a reader left open keeps it busy. Server
        ' errors are not caught in this method and reach the caller.
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

    Public Function ObtenerEstadosPorPais(ByVal BdD As String, ByVal Srvr As String, ByVal Pais As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "spObtenerEstadosPorPais")

        ' INGRESAMOS EL PARAMETRO

        microComando.Parameters.Add("@Pais", SqlDbType.NChar, 2).Value = Pais

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

    ''' <summary>
    ''' Unfiltered list; ObtenerMunicipiosPorEstado calls a separate procedure that takes a
    ''' 2-character Estado.
    ''' </summary>
    Public Function ObtenerMunicipios(ByVal BdD As String, ByVal Srvr As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "spObtenerMunicipios")

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

    ''' <summary>
    ''' Estado follows the same NChar(2) rule as Pais: extra characters are dropped before reaching
    ''' spObtenerMunicipiosPorEstado.
    ''' </summary>
    Public Function ObtenerMunicipiosPorEstado(ByVal BdD As String, ByVal Srvr As String, ByVal Estado As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "spObtenerMunicipiosPorEstado")

        ' INGRESAMOS EL PARAMETRO

        microComando.Parameters.Add("@Estado", SqlDbType.NChar, 2).Value = Estado

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

    ''' <summary>
    ''' Narrows by Estado (NChar 2) and Municipio (NChar 3), the same pair that the DataSet variant,
    ''' GrabarColonia and RegrabarColonia send.
    ''' </summary>
    Public Function ObtenerColoniasPorEstadoYMunicipio(ByVal BdD As String, ByVal Srvr As String, ByVal Estado As String, ByVal Municipio As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "spObtenerColoniasPorEstadoYMunicipio")

        ' INGRESAMOS LOS PARAMETROS

        microComando.Parameters.Add("@Estado", SqlDbType.NChar, 2).Value = Estado
        ' Municipio is sized 3, so '1234' goes out as '123'.
        microComando.Parameters.Add("@Municipio", SqlDbType.NChar, 3).Value = Municipio

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

    ''' <summary>
    ''' Same Estado/Municipio filter as the reader version, but through
    ''' spObtenerDSColoniasPorEstadoYMunicipio and into a DataSet that callers can keep after the
    ''' connection is gone.
    ''' </summary>
    Public Function ObtenerDSColoniasPorEstadoYMunicipio(ByVal BdD As String, ByVal Srvr As String, ByVal Estado As String, ByVal Municipio As String) As DataSet
        Dim DataSet As New DataSet
        ' Composed here from BdD and Srvr; BaseDeDatos and Server are left untouched, so this call
        ' does not change what later reader methods use.
        Dim strCnx As String = "Database=" & BdD & "; " & "Uid=<user>; Pwd=<password>;" & "Server=" & Srvr
        ' Leaving the Using block disposes the connection, whether by the Return below or by an
        ' exception from Fill.
        Using CnxTemp As New SqlConnection(strCnx)
            'Creamos un adaptador.
            Dim da As New SqlDataAdapter
            Dim CmdTemp As New SqlCommand

            'INGRESAMOS EL COMANDO
            CmdTemp.Connection = CnxTemp
            CmdTemp.CommandType = CommandType.StoredProcedure
            CmdTemp.CommandText = "spObtenerDSColoniasPorEstadoYMunicipio"

            CmdTemp.Parameters.Add("@Estado", SqlDbType.NChar, 2).Value = Estado
            CmdTemp.Parameters.Add("@Municipio", SqlDbType.NChar, 3).Value = Municipio

            'Indicamos que nuestro SelectCommand será el que acabamos de crear.
            da.SelectCommand = CmdTemp

            'Llenamos nuestro DS con los datos devueltos por el SP.
            da.Fill(DataSet)

            ' Fill opened the closed connection itself and closed it afterwards, and the DataSet
            ' holds copies of the rows, so it stays valid once the connection is disposed. The
            ' first result set lands in a table named "Table".
            Return DataSet
        End Using
    End Function

    ''' <summary>
    ''' Fetches one colonia addressed by Estado, Municipio and its Integer Colonia number, which is
    ''' passed unchanged as Int.
    ''' </summary>
    Public Function ObtenerColoniasPorEstadoMunicipioYColonia(ByVal BdD As String, ByVal Srvr As String, ByVal Estado As String, ByVal Municipio As String, ByVal Colonia As Integer) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "spObtenerColoniasPorEstadoMunicipioYColonia")

        ' INGRESAMOS LOS PARAMETROS

        microComando.Parameters.Add("@Estado", SqlDbType.NChar, 2).Value = Estado
        microComando.Parameters.Add("@Municipio", SqlDbType.NChar, 3).Value = Municipio
        microComando.Parameters.Add("@Colonia", SqlDbType.Int).Value = Colonia

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

    Public Function ObtenerLocalidadesPorEstadoYLocalidad(ByVal BdD As String, ByVal Srvr As String, ByVal Estado As String, ByVal Localidad As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "spObtenerLocalidadesPorEstadoYCiudad")

        ' INGRESAMOS LOS PARAMETROS

        microComando.Parameters.Add("@Estado", SqlDbType.NChar, 2).Value = Estado
        ' @Ciudad is NChar(2), so only the first 2 characters of Localidad reach the procedure,
        ' e.g. '123' becomes '12'.
        microComando.Parameters.Add("@Ciudad", SqlDbType.NChar, 2).Value = Localidad

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

    ''' <summary>
    ''' Writes a colonia through spGrabarColonia without a Colonia number, unlike RegrabarColonia.
    ''' The procedure runs when ExecuteReader returns. The reader holds whatever rows it selects,
    ''' possibly none, and must still be closed to free the connection.
    ''' </summary>
    Public Function GrabarColonia(ByVal BdD As String, ByVal Srvr As String, ByVal Pais As String, ByVal Estado As String, ByVal Municipio As String, ByVal NombreColonia As String,
                                  ByVal CodigoPostal As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "spGrabarColonia")

        ' INGRESAMOS LOS PARAMETROS

        microComando.Parameters.Add("@Pais", SqlDbType.NChar, 2).Value = Pais
        microComando.Parameters.Add("@Estado", SqlDbType.NChar, 2).Value = Estado
        microComando.Parameters.Add("@Municipio", SqlDbType.NChar, 3).Value = Municipio
        ' NombreColonia over 256 characters is cut to 256, and CodigoPostal is cut to 5, e.g.
        ' '123456' goes as '12345'.
        microComando.Parameters.Add("@Nombre", SqlDbType.NVarChar, 256).Value = NombreColonia
        microComando.Parameters.Add("@CodigoPostal", SqlDbType.NChar, 5).Value = CodigoPostal

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

    Public Function RegrabarColonia(ByVal BdD As String, ByVal Srvr As String, ByVal Pais As String, ByVal Estado As String, ByVal Municipio As String, ByVal Colonia As Integer,
                                    ByVal NombreColonia As String, ByVal CodigoPostal As String) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "sp_RegrabarColonia")

        ' INGRESAMOS LOS PARAMETROS

        microComando.Parameters.Add("@Pais", SqlDbType.NChar, 2).Value = Pais
        microComando.Parameters.Add("@Estado", SqlDbType.NChar, 2).Value = Estado
        microComando.Parameters.Add("@Municipio", SqlDbType.NChar, 3).Value = Municipio
        microComando.Parameters.Add("@Colonia", SqlDbType.Int).Value = Colonia
        microComando.Parameters.Add("@Nombre", SqlDbType.NVarChar, 256).Value = NombreColonia
        microComando.Parameters.Add("@CodigoPostal", SqlDbType.NChar, 5).Value = CodigoPostal

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

    ''' <summary>
    ''' Only the Cliente number is sent; the procedure decides what is removed, and the reader must
    ''' be closed even when it carries no rows.
    ''' </summary>
    Public Function EliminarAddendasPorCliente(ByVal BdD As String, ByVal Srvr As String, ByVal Cliente As Integer) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "sp_EliminarAddendasPorCliente")

        ' INGRESAMOS EL PARAMETRO

        microComando.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

    ''' <summary>
    ''' Addenda comes before Cliente and both are Integer, so swapped arguments still compile and
    ''' reach the wrong parameters without any error here.
    ''' </summary>
    Public Function AgregarAddendaPorCliente(ByVal BdD As String, ByVal Srvr As String, ByVal Addenda As Integer, ByVal Cliente As Integer) As SqlDataReader
        Dim microConexion As New SqlConnection
        Dim microComando As New SqlCommand
        Dim DataReaderTemporal As SqlDataReader

        ' PREPARAMOS LA CONEXION Y EL COMANDO

        microConexion = Nothing
        microComando = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(microConexion)
        PrepararComandoPA(microConexion, microComando, "sp_AgregarAddendaPorCliente")

        ' INGRESAMOS LOS PARAMETROS

        microComando.Parameters.Add("@Addenda", SqlDbType.Int).Value = Addenda
        microComando.Parameters.Add("@Cliente", SqlDbType.Int).Value = Cliente

        ' EJECUTAMOS EL COMANDO

        AbrirConexion(microConexion)
        DataReaderTemporal = microComando.ExecuteReader(CommandBehavior.CloseConnection)

        Return DataReaderTemporal

    End Function

#End Region

End Class
