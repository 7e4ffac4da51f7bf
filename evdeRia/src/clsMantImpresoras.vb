''' <summary>
''' Reads and rewrites printer assignments for an Almacen and Caja pair through two stored
''' procedures. Both methods set the shared BaseDeDatos and Server values, prepare the connection
''' and command, add parameters and open the connection. They then pass the command to
''' EjecutarLector and return its reader to the caller.
''' </summary>
Public Class clsMantImpresoras

    Public Function ListaDeImpresorasAsignadas(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand
        cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, Cmm, "sp_ImpresorasAsignadasPorAlmacenYCaja")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        AbrirConexion(cnn)
        ' Execution goes through EjecutarLector instead of calling ExecuteReader directly as the
        ' other classes do, so when the connection is released depends on that helper.
        Return EjecutarLector(Cmm)
    End Function


    Public Function RegrabarImpresorasAsignadas(ByVal BdD As String, ByVal Srvr As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Secuencia As Integer, ByVal TipoDeImpresion As Object, ByVal SeleccionarImpresora As Boolean, ByVal NombreImpresora As Object, ByVal RutaImpresora As Object) As SqlClient.SqlDataReader
        Dim cnn As New SqlClient.SqlConnection
        Dim Cmm As New SqlClient.SqlCommand
        cnn = Nothing : Cmm = Nothing
        BaseDeDatos = BdD : Server = Srvr
        PrepararConexion(cnn) : PrepararComandoPA(cnn, Cmm, "sp_RegrabarImpresorasAsignadas")
        Cmm.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
        Cmm.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja
        Cmm.Parameters.Add("@Secuencia", SqlDbType.Int).Value = Secuencia
        ' Only the Object arguments pass through oProcGenerales.ValidaNulosCampoA with True before
        ' assignment. The Integer and Boolean arguments are assigned as they are, and the text
        ' fields are capped at 30 and 255 characters by their declared sizes.
        Cmm.Parameters.Add("@TipoDeImpresion", SqlDbType.NVarChar, 30).Value = oProcGenerales.ValidaNulosCampoA(TipoDeImpresion, True)
        Cmm.Parameters.Add("@SeleccionarImpresora", SqlDbType.Bit).Value = SeleccionarImpresora
        Cmm.Parameters.Add("@NombreImpresora", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(NombreImpresora, True)
        Cmm.Parameters.Add("@RutaImpresora", SqlDbType.NVarChar, 255).Value = oProcGenerales.ValidaNulosCampoA(RutaImpresora, True)
        AbrirConexion(cnn)
        Return EjecutarLector(Cmm)
    End Function


End Class
