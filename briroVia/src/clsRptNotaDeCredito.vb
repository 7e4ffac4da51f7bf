' Builds the DataSet behind a credit-note report by running three stored procedures through one
' shared command, adapter and connection, whose login comes from app settings. Results land in
' tables Membrete, Leyenda and Detalle, the names the viewer form binds to.
Imports System.Data.SqlClient

Public Class clsRptNotaDeCredito

    Public Function DSNotaDeCredito(Almacen As Integer, Caja As Integer, NotaDeCredito As Integer, SRV As String, BDD As String) As DataSet
        Dim DS As New DataSet

        'Cadena de conexion
        Dim Cadena As String = "Database=" & BDD & "; Uid=" & Configuration.ConfigurationManager.AppSettings("UsuarioSQL") & "; Pwd=" & Configuration.ConfigurationManager.AppSettings("PasswordSQL") & ";Server=" & SRV

        'Conexion sql
        Using Conexion As New SqlConnection(Cadena)
            Dim da As New SqlDataAdapter
            Dim cmd As New SqlCommand

            cmd.Connection = Conexion
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandTimeout = 60

            'Encabezados
            cmd.CommandText = "sp_NDCEncabezado"
            'Parametros
            cmd.Parameters.Add("@Almacen", SqlDbType.Int).Value = Almacen
            cmd.Parameters.Add("@Caja", SqlDbType.Int).Value = Caja

            da.SelectCommand = cmd
            da.Fill(DS, "Membrete")

            cmd.CommandText = "sp_NDCLeyenda"
            da.SelectCommand = cmd
            da.Fill(DS, "Leyenda")

            cmd.CommandText = "sp_NotasDeCreditoDatosCompletos"

            ' Parameters accumulate on the shared command, so the header and legend procedures get
            ' only @Almacen and @Caja, and only this last call also gets @NotaDeCredito.
            cmd.Parameters.Add("@NotaDeCredito", SqlDbType.Int).Value = NotaDeCredito

            da.SelectCommand = cmd
            da.Fill(DS, "Detalle")
        End Using
        Return DS
    End Function

End Class
