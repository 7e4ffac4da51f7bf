' Reads the Addenda catalogs and plant data from the Addendas database on a caller-given server
' and returns each result as a DataSet with fixed table names. Every method takes the same path.
' It sets the shared BaseDeDatos and Server values, lets PrepararConexion fill a throwaway
' SqlConnection, and copies that connection string into a fresh connection. A SqlDataAdapter then
' runs a stored procedure into the DataSet. The Using block disposes the connection even when Fill
' throws. Callers must look results up by the table names passed to Fill.
Imports System.Data.SqlClient

Public Class clsConsAddendaRenmeno
    Public Function DSInformacionAddendaRenmeno(Srvr As String) As DataSet
        ' The function name is the result variable; the three Fill calls below add the tables TDM,
        ' TDP and CDD to this one DataSet, in that order.
        DSInformacionAddendaRenmeno = New DataSet

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = "Addendas"
        ' Only the server comes from the caller; the database name is fixed to Addendas in every
        ' method of this class.
        Server = Srvr
        PrepararConexion(ConexMod)

        ' ConexMod only supplies the connection string. This new connection is never opened here
        ' because Fill opens a closed connection and closes it again when done.
        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "spRENMENOObtenerTiposDeMoneda"
            End With
            AdpMod.SelectCommand = CmdoMod
            ' One command and one adapter serve all three procedures, with only CommandText
            ' changing, so any parameter added to one of them would also be sent with the later
            ' ones.
            AdpMod.Fill(DSInformacionAddendaRenmeno, "TDM")

            'Obtener Tipos de Proveedor
            With CmdoMod
                .CommandText = "spRENMENOObtenerTiposDeProveedor"
            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSInformacionAddendaRenmeno, "TDP")

            'Obtener Centros de Distribución
            With CmdoMod
                .CommandText = "spRENMENOObtenerCentrosDeDistribucion"
            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSInformacionAddendaRenmeno, "CDD")
        End Using
    End Function


    Public Function DSLocalidadesPorSS(Srvr As String, SociedadSAP As String) As DataSet
        DSLocalidadesPorSS = New DataSet

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = "Addendas"
        Server = Srvr
        PrepararConexion(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_RENMENOLocalidadesPorSociedadSAP"
                ' NVarChar of size 4: a longer SociedadSAP is cut to its first four characters
                ' when sent.
                .Parameters.Add("@SociedadSAP", SqlDbType.NVarChar, 4).Value = SociedadSAP
            End With
            AdpMod.SelectCommand = CmdoMod
            ' When the procedure returns no rows, Fill still adds table LXSS with its columns,
            ' just without rows.
            AdpMod.Fill(DSLocalidadesPorSS, "LXSS")
        End Using
    End Function

    Public Function DSDireccionPlantasRenmenoPorLocalidadYSS(Srvr As String, Localidad As String, SociedadSAP As String) As DataSet
        DSDireccionPlantasRenmenoPorLocalidadYSS = New DataSet

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = "Addendas"
        Server = Srvr
        PrepararConexion(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_RENMENOPlantasPorLocalidadYSociedadSAP"
                ' Both values travel as NVarChar, capped at 50 and 4 characters; the rows land in
                ' table PXLYSS.
                .Parameters.Add("@Localidad", SqlDbType.NVarChar, 50).Value = Localidad
                .Parameters.Add("@SociedadSAP", SqlDbType.NVarChar, 4).Value = SociedadSAP

            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSDireccionPlantasRenmenoPorLocalidadYSS, "PXLYSS")
        End Using
    End Function


    Public Function DSListaDeAddendas(Srvr As String) As DataSet
        'Inicializamos y limpiamos las variables
        DSListaDeAddendas = New DataSet

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = "Addendas"
        Server = Srvr
        PrepararConexion(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "spObtenerAddendas"
            End With
            AdpMod.SelectCommand = CmdoMod
            ' The procedure takes no parameters, and its whole result becomes the table Addendas.
            AdpMod.Fill(DSListaDeAddendas, "Addendas")
        End Using
    End Function

End Class
