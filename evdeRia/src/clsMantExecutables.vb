' Runs sp_DatosExecutables for the given name after storing BdD and Srvr in BaseDeDatos and
' Server. The returned reader comes from EjecutarLector.
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Public Class clsMantExecutables


    Public Function DatosExecutables(ByVal BdD As String, ByVal Srvr As String, ByVal Executable As String) As SqlClient.SqlDataReader
        Dim cnn As New SqlConnection
        Dim cmm As New SqlCommand

        cnn = Nothing
        cmm = Nothing
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(cnn)
        PrepararComandoPA(cnn, cmm, "sp_DatosExecutables")
        ' Names longer than 30 characters are truncated.
        cmm.Parameters.Add("@Executable", SqlDbType.NVarChar, 30).Value = Executable

        AbrirConexion(cnn)
        DatosExecutables = EjecutarLector(cmm)
    End Function

End Class
