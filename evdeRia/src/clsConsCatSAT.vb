' Reads SAT catalog data from connections that PrepararConexionSAT prepares, mostly through stored
' procedures into DataSets and once as an open reader. The Division, Grupo and Clase lookups form
' a chain in which each later method takes the codes of the levels above it, all as two-character
' Char values. The DataSet methods copy the prepared connection string into a fresh connection
' inside a Using block and let a SqlDataAdapter open, fill and close it. One method returns a page
' count through a ByRef output parameter. From DSConsultaExportacion on, the database name is
' fixed to SAT.
Imports System.Data.SqlClient

Public Class clsConsCatSAT
    Public Function DSConsultaDivisionesPorTipo(BdD As String, Srvr As String, Tipo As String) As DataSet
        ' The caller chooses the database here through BdD, set into the shared BaseDeDatos value
        ' below.
        DSConsultaDivisionesPorTipo = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = BdD
        Server = Srvr
        ' Every method in this class uses PrepararConexionSAT rather than PrepararConexion, always
        ' after BaseDeDatos and Server have been set.
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_ConsultaDivisionesPorTipo"
                ' Tipo is a one-character Char, so a longer value is cut to its first character;
                ' the rows go to table Divisiones.
                .Parameters.Add("@Tipo", SqlDbType.Char, 1).Value = Tipo
            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSConsultaDivisionesPorTipo, "Divisiones")
        End Using
    End Function

    Public Function DSConsultaGruposPorDivision(BdD As String, Srvr As String, Division As String) As DataSet
        DSConsultaGruposPorDivision = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_ConsultaGruposPorDivision"
                ' Division is a fixed two-character Char, so a one-character value such as 1 is
                ' sent as '1 ' with a trailing space, not as '01'.
                .Parameters.Add("@Division", SqlDbType.Char, 2).Value = Division
            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSConsultaGruposPorDivision, "Grupos")
        End Using
    End Function

    Public Function DSConsultaClasesPorDivisionYGrupo(BdD As String, Srvr As String, Division As String, Grupo As String) As DataSet
        DSConsultaClasesPorDivisionYGrupo = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_ConsultaClasesPorDivisionYGrupo"
                .Parameters.Add("@Division", SqlDbType.Char, 2).Value = Division
                ' Division and Grupo use the same two-character Char shape as the arguments of the
                ' methods above, so codes read from their result tables pass through unchanged.
                .Parameters.Add("@Grupo", SqlDbType.Char, 2).Value = Grupo
            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSConsultaClasesPorDivisionYGrupo, "Clases")
        End Using
    End Function

    Public Function DSConsultaSubClasesPorDivisionGrupoYClase(BdD As String, Srvr As String, Division As String, Grupo As String, Clase As String) As DataSet
        DSConsultaSubClasesPorDivisionGrupoYClase = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_ConsultaSubClasesPorDivisionGrupoYClase"
                .Parameters.Add("@Division", SqlDbType.Char, 2).Value = Division
                .Parameters.Add("@Grupo", SqlDbType.Char, 2).Value = Grupo
                ' Three two-character codes, one per level of the chain; the rows land in table
                ' SubClases.
                .Parameters.Add("@Clase", SqlDbType.Char, 2).Value = Clase
            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSConsultaSubClasesPorDivisionGrupoYClase, "SubClases")
        End Using
    End Function

    ''' <summary>
    ''' Paged text search. PageSize and PageNumber choose the slice of rows, and PageCount is
    ''' written back to the caller's variable.
    ''' </summary>
    Public Function DSConsultaSubClasesPorTexto(BdD As String, Srvr As String, PageSize As Integer, PageNumber As Integer, ByRef PageCount As Integer, Texto As String) As DataSet
        DSConsultaSubClasesPorTexto = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_ConsultaSubClasesPorTexto"
                .Parameters.Add("@PageSize", SqlDbType.Int).Value = PageSize
                .Parameters.Add("@PageNumber", SqlDbType.Int).Value = PageNumber
                ' @PageCount carries no input value; the procedure is expected to set it as an
                ' output.
                .Parameters.Add("@PageCount", SqlDbType.Int).Direction = ParameterDirection.Output
                ' Texto is NVarChar capped at 1000 characters; longer search text is cut at that
                ' length.
                .Parameters.Add("@Texto", SqlDbType.NVarChar, 1000).Value = Texto
            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSConsultaSubClasesPorTexto, "SubClasesXTexto")
            ' An output parameter is filled only after the result set has been read to the end,
            ' which Fill does before returning, so this line must follow Fill. If the procedure
            ' leaves @PageCount unset, its value is DBNull, CInt throws and no DataSet reaches the
            ' caller.
            PageCount = CInt(AdpMod.SelectCommand.Parameters("@PageCount").Value)
        End Using
    End Function

    Public Function DSConsultaNombreDeProducto(BdD As String, Srvr As String, ClaveProd As String) As DataSet
        DSConsultaNombreDeProducto = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_ConsultaNombreDeProducto"
                ' ClaveProd is NVarChar of size 8, so a longer key is cut to its first eight
                ' characters before the lookup; the result goes to table ProductoSAT.
                .Parameters.Add("@ClaveProd", SqlDbType.NVarChar, 8).Value = ClaveProd
            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSConsultaNombreDeProducto, "ProductoSAT")
        End Using
    End Function

    Public Function DSConsUsoCFDIPersFoMyTDRVisibleEnCajas(BdD As String, Srvr As String, PersonaFoM As String) As DataSet
        DSConsUsoCFDIPersFoMyTDRVisibleEnCajas = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = BdD
        Server = Srvr
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            'Obtener Tipos de Relacion
            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                ' The first block runs a procedure without parameters and fills table
                ' TipoDeRelacionSAT.
                .CommandText = "sp_ConsultaTiposDeRelacionVisibleEnCajas"
            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSConsUsoCFDIPersFoMyTDRVisibleEnCajas, "TipoDeRelacionSAT")
        End Using
        ' A second connection and command are built for the second procedure, so @PersonaFoM
        ' exists only on that call. The two connections are opened and closed one after the other,
        ' and both tables end up in the same DataSet.
        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            'Obtener Uso de CFDI 
            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_ConsultaUsoCFDIPersonaFoM"
                ' PersonaFoM is a one-character NChar; the rows go to table UsoCFDISAT.
                .Parameters.Add("@PersonaFoM", SqlDbType.NChar, 1).Value = PersonaFoM
            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSConsUsoCFDIPersFoMyTDRVisibleEnCajas, "UsoCFDISAT")
        End Using
    End Function


    ''' <summary>
    ''' Returns an open reader. The caller must close the reader, which also closes its connection.
    ''' </summary>
    Public Function ObtenerPaises(BdD As String, Srvr As String) As SqlDataReader
        Dim ConsPais As SqlDataReader

        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()
        Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

        ConsPais = Nothing
        ConexMod = Nothing
        ' Like the other reader methods, this one relies on PrepararConexionSAT and
        ' PrepararComandoPA to supply the connection and command through the cleared variables.
        CmdoMod = Nothing

        BaseDeDatos = BdD
        Server = Srvr
        'Preparamos la conexión 
        PrepararConexionSAT(ConexMod)
        'Preparamos el comando
        PrepararComandoPA(ConexMod, CmdoMod, "spObtenerPaises")

        'Abrimos la conexion
        AbrirConexion(ConexMod)

        ' The connection must already be open here, because ExecuteReader does not open it and the
        ' method returns before any row is read.
        ConsPais = CmdoMod.ExecuteReader(CommandBehavior.CloseConnection)

        Return ConsPais

    End Function

    Public Function DSConsultaExportacion(BdD As String, Srvr As String) As DataSet
        DSConsultaExportacion = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = "SAT"
        ' From this method on, the database name is set to SAT regardless of the BdD value passed
        ' in.
        Server = Srvr
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_ConsultaDatosExportacion"
            End With
            AdpMod.SelectCommand = CmdoMod
            ' No parameters; the result becomes table Exportacion.
            AdpMod.Fill(DSConsultaExportacion, "Exportacion")
        End Using
    End Function

    Public Function DSConsultaPeriodicidad(BdD As String, Srvr As String) As DataSet
        DSConsultaPeriodicidad = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = "SAT"
        Server = Srvr
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_ConsultaDatosPeriodicidad"
            End With
            AdpMod.SelectCommand = CmdoMod
            ' No parameters; the result becomes table Periodicidad.
            AdpMod.Fill(DSConsultaPeriodicidad, "Periodicidad")
        End Using
    End Function

    ''' <summary>
    ''' Periodicidad is an Object that defaults to Nothing, so callers may omit it entirely.
    ''' </summary>
    Public Function DSConsultaMeses(BdD As String, Srvr As String, Optional Periodicidad As Object = Nothing) As DataSet
        DSConsultaMeses = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = "SAT"
        Server = Srvr
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_ConsultaDatosMesesConOSinPeriodicidad"
                ' The value sent is whatever ValidaNulosCampoA returns for Periodicidad, including
                ' when it is Nothing, bound as a one-character NChar.
                .Parameters.Add("@Periodicidad", SqlDbType.NChar, 1).Value = oProcGenerales.ValidaNulosCampoA(Periodicidad, True)
            End With
            AdpMod.SelectCommand = CmdoMod
            AdpMod.Fill(DSConsultaMeses, "Meses")
        End Using
    End Function

    Public Function DSConsultaMotivosDeCancelacion(BdD As String, Srvr As String) As DataSet
        DSConsultaMotivosDeCancelacion = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = "SAT"
        Server = Srvr
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 60
                .CommandText = "sp_ConsultaMotivosDeCancelacion"
            End With
            AdpMod.SelectCommand = CmdoMod
            ' No parameters; callers read the result from table MdC.
            AdpMod.Fill(DSConsultaMotivosDeCancelacion, "MdC")
        End Using
    End Function


    Public Function DSConsultaMoneda(BdD As String, Srvr As String, TDM As String) As DataSet
        DSConsultaMoneda = New DataSet
        'Creamos las variables
        Dim ConexMod As SqlConnection : ConexMod = New SqlConnection()

        'Preparamos la conexión
        BaseDeDatos = "SAT"
        Server = Srvr
        PrepararConexionSAT(ConexMod)

        Using Conexion As New SqlConnection(ConexMod.ConnectionString)
            Dim AdpMod As SqlDataAdapter : AdpMod = New SqlDataAdapter
            Dim CmdoMod As SqlCommand : CmdoMod = New SqlCommand()

            With CmdoMod
                .Connection = Conexion
                ' Unlike the rest of the class, this runs inline SQL text instead of a stored
                ' procedure. The currency code still travels as a named parameter rather than
                ' being joined into the SQL string.
                .CommandType = CommandType.Text
                .CommandTimeout = 60
                .CommandText = "Select * From SATMoneda where Moneda = @Moneda"
                ' AddWithValue infers NVarChar from the string. Trim strips surrounding
                ' whitespace, so ' ABC ' is sent as 'ABC'. If TDM is Nothing, Trim throws before
                ' any query runs.
                .Parameters.AddWithValue("@Moneda", TDM.Trim)
            End With
            AdpMod.SelectCommand = CmdoMod
            ' Select * brings back every column of SATMoneda, so the columns of table MON follow
            ' that table's definition.
            AdpMod.Fill(DSConsultaMoneda, "MON")
        End Using
    End Function


End Class
