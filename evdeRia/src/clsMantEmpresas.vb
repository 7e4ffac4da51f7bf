' Wraps the company stored procedures: lookup of one company, insert, update, delete and two
' listings without parameters. Each method stores the database and server names in BaseDeDatos and
' Server, then calls PrepararConexion, PrepararComandoPA and AbrirConexion in that order, binding
' parameters between the last two. Every method returns a reader opened with CloseConnection, so
' the caller owns the connection until it closes that reader. Only the insert and update paths
' pass their values through oProcGenerales before binding.
Option Explicit On
Imports System.data.SqlClient

Public Class clsMantEmpresas

    Public Function ConsultaDatosEmpresa(ByVal BdD As String, ByVal Srvr As String, ByVal Empresa As Integer) As SqlClient.SqlDataReader
        Dim oCnn As New SqlConnection
        Dim oCmm As New SqlCommand

        ' oCnn and oCmm are reset to Nothing, so the parameter binding below relies on
        ' PrepararComandoPA supplying the command.
        oCnn = Nothing
        oCmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCnn)
        PrepararComandoPA(oCnn, oCmm, "sp_DatosEmpresa")
        oCmm.Parameters.Add("@Empresa", SqlDbType.Int).Value = Empresa

        AbrirConexion(oCnn)
        ConsultaDatosEmpresa = oCmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function RegrabarDatosEmpresa(ByVal BdD As String, ByVal Srvr As String, ByVal Empresa As Integer, ByVal Descripcion As String, ByVal UsuarioARegrabar As String, ByVal FechaDeActualizacion As String) As SqlClient.SqlDataReader
        Dim oCnn As New SqlConnection
        Dim oCmm As New SqlCommand

        oCnn = Nothing
        oCmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCnn)
        PrepararComandoPA(oCnn, oCmm, "sp_RegrabarEmpresa")
        ' Each value here goes through ValidaNulosCampoN or ValidaNulosCampoA before it is bound.
        ' The second argument is False for the numeric key and True for every text field.
        oCmm.Parameters.Add("@Empresa", SqlDbType.Int).Value = oProcGenerales.ValidaNulosCampoN(Empresa, False)
        ' Company descriptions allow 100 characters, against 60 for departments; the parameter
        ' Size cuts anything longer to its first 100.
        oCmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        oCmm.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(UsuarioARegrabar, True)
        ' The date is bound as variable-length NVarChar of at most 10 characters, whereas the
        ' department methods use fixed-length Char.
        oCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaDeActualizacion, True)

        AbrirConexion(oCnn)
        RegrabarDatosEmpresa = oCmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function BorrarDatosEmpresa(ByVal BdD As String, ByVal Srvr As String, ByVal Empresa As Integer) As SqlClient.SqlDataReader
        Dim oCnn As New SqlConnection
        Dim oCmm As New SqlCommand

        oCnn = Nothing
        oCmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCnn)
        PrepararComandoPA(oCnn, oCmm, "sp_BorrarEmpresa")
        ' The key is bound directly, without the ValidaNulosCampoN step used in
        ' RegrabarDatosEmpresa.
        oCmm.Parameters.Add("@Empresa", SqlDbType.Int).Value = Empresa

        AbrirConexion(oCnn)
        BorrarDatosEmpresa = oCmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function GrabarDatosEmpresa(ByVal BdD As String, ByVal Srvr As String, ByVal Descripcion As String, ByVal UsuarioARegrabar As String, ByVal FechaDeActualizacion As String) As SqlClient.SqlDataReader
        Dim oCnn As New SqlConnection
        Dim oCmm As New SqlCommand

        oCnn = Nothing
        oCmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCnn)
        PrepararComandoPA(oCnn, oCmm, "sp_GrabarEmpresa")
        ' The insert sends no @Empresa key, only the description, the user and the date.
        oCmm.Parameters.Add("@Descripcion", SqlDbType.NVarChar, 100).Value = oProcGenerales.ValidaNulosCampoA(Descripcion, True)
        oCmm.Parameters.Add("@Usuario", SqlDbType.NVarChar, 15).Value = oProcGenerales.ValidaNulosCampoA(UsuarioARegrabar, True)
        oCmm.Parameters.Add("@FechaDeActualizacion", SqlDbType.NVarChar, 10).Value = oProcGenerales.ValidaNulosCampoA(FechaDeActualizacion, True)

        AbrirConexion(oCnn)
        GrabarDatosEmpresa = oCmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ConsultaEmpresasPorNumero(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim oCnn As New SqlConnection
        Dim oCmm As New SqlCommand

        oCnn = Nothing
        oCmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCnn)
        ' No parameters are added, so the rows returned and their order come entirely from
        ' sp_EmpresasPorNumero.
        PrepararComandoPA(oCnn, oCmm, "sp_EmpresasPorNumero")

        AbrirConexion(oCnn)
        ConsultaEmpresasPorNumero = oCmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ConsultaEmpresasPorNombre(ByVal BdD As String, ByVal Srvr As String) As SqlClient.SqlDataReader
        Dim oCnn As New SqlConnection
        Dim oCmm As New SqlCommand

        oCnn = Nothing
        oCmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oCnn)
        PrepararComandoPA(oCnn, oCmm, "sp_EmpresasPorNombre")

        AbrirConexion(oCnn)
        ConsultaEmpresasPorNombre = oCmm.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
