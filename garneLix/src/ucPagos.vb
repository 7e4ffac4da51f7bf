''' <summary>
''' Loads the payments of one store, register and operation from the database and shows them in one
''' grid, with the payment documents of the selected payment in a second grid placed in the lower
''' half. The writable properties supply the server, database and keys, and setting ShowInformation
''' to True starts the load, so the other properties must be set first. The loaded DataSet is kept
''' in DS. Entering a payment row stores its sequence in SecActual and refilters the documents grid
''' from that cached data without another query.
''' </summary>
Public Class ucPagos
    Dim oMantPagos As New evdeRia.clsMantPagos
    Private ColActual As Integer = 0
    Private RowActual As Integer = 0
    ''' <summary>
    ''' Sequence (Consecutivo) of the payment whose documents are shown; it is 0 until a payment row
    ''' with a numeric sequence is entered.
    ''' </summary>
    Private SecActual As Integer = 0

    ''' <summary>
    ''' Holds both tables from the last load; MoverPagosAPantalla and MoverDocumentosAPantalla read
    ''' it, so they must run only after MuestraInformacion has filled it.
    ''' </summary>
    Private DS As DataSet

    ''' <summary>
    ''' Column indexes in dgvPagos; gp_Columnas is the count of the indexes 0 to 15.
    ''' </summary>
    Private Const gp_Almacen As Integer = 0
    Private Const gp_Caja As Integer = 1
    Private Const gp_Operacion As Integer = 2
    Private Const gp_Secuencia As Integer = 3
    Private Const gp_FecProg As Integer = 4
    Private Const gp_TotAPagar As Integer = 5
    Private Const gp_MN As Integer = 6
    Private Const gp_Vales As Integer = 7
    Private Const gp_ME As Integer = 8
    Private Const gp_TpoDeMoneda As Integer = 9
    Private Const gp_TpoDeCambio As Integer = 10
    Private Const gp_ImporteME As Integer = 11
    Private Const gp_Documentos As Integer = 12
    Private Const gp_DocInternos As Integer = 13
    Private Const gp_TotalPagado As Integer = 14
    Private Const gp_Facturado As Integer = 15
    Private Const gp_Columnas As Integer = 16

    ''' <summary>
    ''' Column indexes in dgvDocumentos; gd_Columnas is the count of the indexes 0 to 4.
    ''' </summary>
    Private Const gd_Metodo As Integer = 0
    Private Const gd_Institucion As Integer = 1
    Private Const gd_Documento As Integer = 2
    Private Const gd_Valor As Integer = 3
    Private Const gd_Numero As Integer = 4
    Private Const gd_Columnas As Integer = 5


    Private pServidor As String = ""
    Public WriteOnly Property Servidor() As String
        Set(ByVal Value As String)
            pServidor = Value
        End Set
    End Property
    Private pBaseDeDatos As String = ""
    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal Value As String)
            pBaseDeDatos = Value
        End Set
    End Property

    Private pAlmacen As Integer = 0
    Public WriteOnly Property Almacen() As Integer
        Set(ByVal Value As Integer)
            pAlmacen = Value
        End Set
    End Property
    Private pCaja As Integer = 0
    Public WriteOnly Property Caja() As Integer
        Set(ByVal Value As Integer)
            pCaja = Value
        End Set
    End Property
    Private pOperacion As Long = 0
    Public WriteOnly Property Operacion() As Long
        Set(ByVal Value As Long)
            pOperacion = Value
        End Set
    End Property

    Private pShow As Boolean = False
    Public WriteOnly Property ShowInformation() As Boolean
        Set(ByVal Value As Boolean)
            pShow = Value
            ' Only True starts the query; setting False just records the flag and leaves the grids
            ' as they are.
            If pShow = True Then MuestraInformacion()
        End Set
    End Property

    Private Sub MuestraInformacion()
        DS = DSPagosYDocumentos()
        ' When no payment comes back, neither grid is cleared, so rows from an earlier load stay
        ' visible.
        If DS.Tables("Pagos").Rows.Count > 0 Then
            MoverPagosAPantalla()
            MoverDocumentosAPantalla()
        End If

    End Sub
    Private Function DSPagosYDocumentos() As DataSet
        Dim DS As New DataSet
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlDA As SqlClient.SqlDataAdapter
        Dim sqlCm As SqlClient.SqlCommand

        ' The shared module fields are overwritten so that PrepararConexion builds the connection
        ' for this control's server and database.
        mdlDefinicionesGlobales.BDD = pBaseDeDatos
        mdlDefinicionesGlobales.SRV = pServidor
        mdlDefinicionesGlobales.PrepararConexion(sqlConn)

        ' A second connection is built from that connection string and disposed when the Using
        ' block ends, including on the Return; Fill opens and closes it itself.
        Using sqlConn2 As New SqlClient.SqlConnection(sqlConn.ConnectionString)
            sqlDA = New SqlClient.SqlDataAdapter

            sqlCm = New SqlClient.SqlCommand
            sqlCm.Connection = sqlConn2
            sqlCm.CommandType = CommandType.StoredProcedure
            sqlCm.CommandText = "sp_DatosPagos"

            sqlCm.Parameters.Add("@Almacen", SqlDbType.Int).Value = pAlmacen
            sqlCm.Parameters.Add("@Caja", SqlDbType.Int).Value = pCaja
            sqlCm.Parameters.Add("@Operacion", SqlDbType.BigInt).Value = pOperacion

            sqlDA.SelectCommand = sqlCm
            sqlDA.Fill(DS, "Pagos")

            ' The same command and its three parameters are reused, so the documents procedure
            ' receives the same store, register and operation.
            sqlCm.CommandText = "sp_DatosDocumentosDeVenta"
            sqlDA.SelectCommand = sqlCm
            sqlDA.Fill(DS, "Documentos")

            Return DS
        End Using

    End Function
    Private Sub MoverPagosAPantalla()

        ' Each pass adds a row and then writes to the last index, RowCount - 1.
        dgvPagos.Rows.Clear()
        For Each dwPagos As DataRow In DS.Tables("Pagos").Rows

            dgvPagos.Rows.Add()
            dgvPagos(gp_Almacen, dgvPagos.RowCount - 1).Value = dwPagos("Almacen")
            dgvPagos(gp_Caja, dgvPagos.RowCount - 1).Value = dwPagos("Caja")
            dgvPagos(gp_Operacion, dgvPagos.RowCount - 1).Value = dwPagos("Operacion")
            dgvPagos(gp_Secuencia, dgvPagos.RowCount - 1).Value = dwPagos("Consecutivo")
            dgvPagos(gp_FecProg, dgvPagos.RowCount - 1).Value = dwPagos("Fecha programada")

            ' Amounts become text, so 1234.5 shows as $1,234.50; Total pagado is copied
            ' unformatted.
            dgvPagos(gp_TotAPagar, dgvPagos.RowCount - 1).Value = Format(dwPagos("Total a pagar"), "$###,###,###,##0.00")
            dgvPagos(gp_MN, dgvPagos.RowCount - 1).Value = Format(dwPagos("Importe"), "$###,###,###,##0.00")
            dgvPagos(gp_Vales, dgvPagos.RowCount - 1).Value = Format(dwPagos("Importe en vales"), "$###,###,###,##0.00")
            dgvPagos(gp_ME, dgvPagos.RowCount - 1).Value = Format(dwPagos("Importe en moneda extranjera"), "$###,###,###,##0.00")

            dgvPagos(gp_TpoDeMoneda, dgvPagos.RowCount - 1).Value = dwPagos("DescripcionTipoDeMoneda")
            dgvPagos(gp_TpoDeCambio, dgvPagos.RowCount - 1).Value = dwPagos("Valor de cambio venta").ToString.Trim

            dgvPagos(gp_ImporteME, dgvPagos.RowCount - 1).Value = Format(dwPagos("Valor de cambio"), "$###,###,###,##0.00")
            dgvPagos(gp_Documentos, dgvPagos.RowCount - 1).Value = Format(dwPagos("Importe en documentos"), "$###,###,###,##0.00")
            dgvPagos(gp_DocInternos, dgvPagos.RowCount - 1).Value = Format(dwPagos("Importe en documentos internos"), "$###,###,###,##0.00")

            dgvPagos(gp_TotalPagado, dgvPagos.RowCount - 1).Value = dwPagos("Total pagado")
            dgvPagos(gp_Facturado, dgvPagos.RowCount - 1).Value = False
        Next

    End Sub
    Private Sub MoverDocumentosAPantalla()
        Dim dwDocumentos() As DataRow

        ' Filters the cached table in memory, so SecActual = 3 gives the filter Consecutivo = 3;
        ' no match leaves the grid empty.
        dwDocumentos = DS.Tables("Documentos").Select("Consecutivo = " + SecActual.ToString)

        dgvDocumentos.Rows.Clear()
        For Each dwDocumento As DataRow In dwDocumentos
            dgvDocumentos.Rows.Add()

            dgvDocumentos(gd_Metodo, dgvDocumentos.RowCount - 1).Value = dwDocumento("FormaDePago")

            dgvDocumentos(gd_Institucion, dgvDocumentos.RowCount - 1).Value = dwDocumento("Institucion").ToString.Trim
            dgvDocumentos(gd_Documento, dgvDocumentos.RowCount - 1).Value = dwDocumento("Documento").ToString.Trim
            ' Three decimals and no currency sign, so 1234.5 shows as 1,234.500.
            dgvDocumentos(gd_Valor, dgvDocumentos.RowCount - 1).Value = Format(dwDocumento("Valor"), "###,###,###,##0.000")

            dgvDocumentos(gd_Numero, dgvDocumentos.RowCount - 1).Value = dwDocumento("NumeroDeInstitucion")

        Next


    End Sub
    Private Sub ucPagos_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Height / 2 is a Double, and assigning it rounds to the nearest even integer, so a height
        ' of 377 gives 377 - 188.5 = 188.5, stored as 188.
        dgvPagos.Height = Me.Height - (Me.Height / 2)
        dgvPagos.Width = Me.Width - 3

        dgvDocumentos.Top = Me.Height / 2
        ' With a height of 377, this gives 377 - 188 = 189.
        dgvDocumentos.Height = Me.Height - dgvDocumentos.Top
        dgvDocumentos.Width = Me.Width - 3
    End Sub
    Private Sub dgvPagos_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPagos.CellEnter
        RowActual = e.RowIndex


        ' Rows whose sequence cell is empty or not numeric keep the previous SecActual and
        ' documents.
        If IsNumeric(dgvPagos(gp_Secuencia, e.RowIndex).Value) Then


            ' The cell value is converted implicitly to Integer before the documents are
            ' refiltered.
            SecActual = dgvPagos(gp_Secuencia, e.RowIndex).Value

            MoverDocumentosAPantalla()
        End If

    End Sub
End Class
