' Runs the color stored procedures against a database and server chosen on each call: a lookup by
' color number, an insert, an update and a delete. Every method keeps the same order. It stores
' the database and server names in BaseDeDatos and Server, then calls PrepararConexion and
' PrepararComandoPA with the procedure name. It then adds typed parameters, calls AbrirConexion
' and returns a SqlDataReader. The lookup executes the reader itself, while the three writes hand
' the prepared command to EjecutarLector. Each returned reader is the caller's to read and close.
Imports System.Data.SqlClient
Public Class clsMantColores
    ''' <summary>
    ''' Returns the open reader from sp_DatosColor for one color number; no row is read here, so the
    ''' caller drives Read and must close the reader to release the connection.
    ''' </summary>
    Public Function ConsultaDatosColores(ByVal BdD As String, ByVal Srvr As String, _
                                  ByVal Color As Integer) As SqlDataReader

        Dim oConsultaDatosColores As New SqlConnection
        Dim oComConsultaDatosColores As New SqlCommand
        ' Both variables are set back to Nothing right after being created, so the New instances
        ' are dropped and each variable reaches PrepararConexion or PrepararComandoPA as Nothing.
        oConsultaDatosColores = Nothing
        oComConsultaDatosColores = Nothing

        ' BaseDeDatos and Server are not declared in this class, so these values outlive the call
        ' and are overwritten by the next method that sets them; every method assigns them before
        ' calling PrepararConexion.
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oConsultaDatosColores)

        PrepararComandoPA(oConsultaDatosColores, oComConsultaDatosColores, "sp_DatosColor")

        With oComConsultaDatosColores.Parameters
            .Add("@Color", SqlDbType.Int).Value = Color
        End With

        AbrirConexion(oConsultaDatosColores)
        ' CloseConnection is passed, so closing the returned reader also closes the
        ' connection.
        Return oComConsultaDatosColores.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Inserts a color through sp_GrabarColor; unlike the update and delete, no color number is
    ''' passed.
    ''' </summary>
    Public Function GrabarDatosColor(ByVal BdD As String, ByVal Srvr As String, _
                                  ByVal Descripcion As String, ByVal ColorAbreviado As Object, _
                                  ByVal UsuarioAGrabar As String, ByVal FechaDeActualizacion As String) As SqlDataReader

        Dim oGrabarDatosColor As New SqlConnection
        Dim oComGrabarDatosColor As New SqlCommand
        oGrabarDatosColor = Nothing
        oComGrabarDatosColor = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oGrabarDatosColor)

        PrepararComandoPA(oGrabarDatosColor, oComGrabarDatosColor, "sp_GrabarColor")

        With oComGrabarDatosColor.Parameters
            ' Sizes cap what is sent for variable-length text: a 75-character Descripcion goes out
            ' as its first 60 characters.
            .Add("@Descripcion", SqlDbType.VarChar, 60).Value = Descripcion
            ' ColorAbreviado is Object, so whatever value the caller passes, including
            ' DBNull.Value, is bound unchanged.
            .Add("@ColorAbreviado", SqlDbType.VarChar, 10).Value = ColorAbreviado
            .Add("@Usuario", SqlDbType.VarChar, 15).Value = UsuarioAGrabar
            ' The update date travels as text of at most 10 characters, not as a date type.
            .Add("@FechaDeActualizacion", SqlDbType.VarChar, 10).Value = FechaDeActualizacion
        End With

        AbrirConexion(oGrabarDatosColor)
        Return EjecutarLector(oComGrabarDatosColor)

    End Function
    Public Function RegrabarDatosColor(ByVal BdD As String, _
                                        ByVal Srvr As String, _
                                  ByVal Color As Integer, _
                                  ByVal Descripcion As String, _
                                  ByVal ColorAbreviado As Object, _
                                  ByVal UsuarioAGrabar As String, _
                                  ByVal FechaDeActualizacion As String) As SqlDataReader

        Dim oRegrabarDatosColor As New SqlConnection
        Dim oComRegrabarDatosColor As New SqlCommand
        oRegrabarDatosColor = Nothing
        oComRegrabarDatosColor = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oRegrabarDatosColor)

        PrepararComandoPA(oRegrabarDatosColor, oComRegrabarDatosColor, "sp_RegrabarColor")

        With oComRegrabarDatosColor.Parameters
            .Add("@Color", SqlDbType.Int).Value = Color
            .Add("@Descripcion", SqlDbType.VarChar, 60).Value = Descripcion
            .Add("@ColorAbreviado", SqlDbType.VarChar, 10).Value = ColorAbreviado
            .Add("@Usuario", SqlDbType.VarChar, 15).Value = UsuarioAGrabar
            .Add("@FechaDeActualizacion", SqlDbType.VarChar, 10).Value = FechaDeActualizacion
        End With

        AbrirConexion(oRegrabarDatosColor)
        Return EjecutarLector(oComRegrabarDatosColor)

    End Function
    ''' <summary>
    ''' Deletes by color number alone through sp_BorrarColor.
    ''' </summary>
    Public Function BorrarDatosColor(ByVal BdD As String, ByVal Srvr As String, _
                              ByVal Color As Integer) As SqlDataReader

        Dim oBorrarDatosColor As New SqlConnection
        Dim oComBorrarDatosColor As New SqlCommand
        oBorrarDatosColor = Nothing
        oComBorrarDatosColor = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexion(oBorrarDatosColor)

        PrepararComandoPA(oBorrarDatosColor, oComBorrarDatosColor, "sp_BorrarColor")

        With oComBorrarDatosColor.Parameters
            .Add("@Color", SqlDbType.Int).Value = Color
        End With

        AbrirConexion(oBorrarDatosColor)
        Return EjecutarLector(oComBorrarDatosColor)
    End Function
End Class
