' A Windows Forms control that shows one recorded sale for viewing. The host sets the server,
' database, warehouse, register and operation through write-only properties, then sets
' ShowInformation to True, which loads the sale at once. The load gets a reader from
' clsMantOpCaja.DatosVenta. The first row fills the seller, client and totals boxes, and every
' row, the first included, adds one line to the dgvCaja grid. The gc_ constants fix which grid
' column each value goes to, and the resize handler keeps the product area, totals and
' observations placed relative to the control's size.
Imports System.Windows.Forms
Imports evdeRia
Imports System.Data.SqlClient

Public Class ucVenta
    Dim oOpCaja As New clsMantOpCaja
    ''' <summary>
    ''' Column indexes of dgvCaja used by MoverProductosAPantalla; gc_Columnas (20) is one past the
    ''' last index, gc_Borrar (19).
    ''' </summary>
    Public Const gc_Secuencia = 0
    Public Const gc_Producto = 1
    Public Const gc_Descripcion = 2
    Public Const gc_Cantidad = 3
    Public Const gc_unidad = 4
    Public Const gc_PrecioPorUnidad = 5
    Public Const gc_PrecioPorUnidadCImp = 6
    Public Const gc_TotalAPagar = 7
    Public Const gc_TotalAPagarCImp = 8
    Public Const gc_Descuento = 9
    Public Const gc_NumeroDeSerie = 10
    Public Const gc_ImpuestosRetenidos = 11
    Public Const gc_ImpuestosTrasladados = 12
    Public Const gc_AportacionExcenta = 13
    Public Const gc_ValorSignificativo = 14
    Public Const gc_ListaSeleccionada = 15
    Public Const gc_ValorEnPuntos = 16
    Public Const gc_PermitirFracciones = 17
    Public Const gc_Modificar = 18
    Public Const gc_Borrar = 19
    Public Const gc_Columnas = 20
    ''' <summary>
    ''' These values are only passed on to DatosVenta, so all must be set before ShowInformation is
    ''' set to True.
    ''' </summary>
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pAlmacen As Integer = 0
    Private pCaja As Integer = 0
    Private pOperacion As Long = 0
    Private pShow As Boolean = False
    Public WriteOnly Property Servidor() As String
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property
    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property
    Public WriteOnly Property Almacen() As Integer
        Set(ByVal value As Integer)
            pAlmacen = value
        End Set
    End Property
    Public WriteOnly Property Caja() As Integer
        Set(ByVal value As Integer)
            pCaja = value
        End Set
    End Property
    Public WriteOnly Property Operacion() As Long
        Set(ByVal value As Long)
            pOperacion = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning False loads nothing and leaves what is shown. Each True assignment runs the load
    ''' again, and because the grid is not emptied first, the product rows are added again.
    ''' </summary>
    Public WriteOnly Property ShowInformation() As Boolean
        Set(ByVal value As Boolean)
            pShow = value
            If pShow Then
                MuestraInformacion()
            End If
        End Set
    End Property
    Private Sub MuestraInformacion()
        ' Keeps the header and totals from being written more than once; later rows only add grid
        ' lines.
        Dim bPrimerRegistro As Boolean = True
        Dim tpDatos As SqlDataReader = Nothing
        Try
            tpDatos = oOpCaja.DatosVenta(pBaseDeDatos, pServidor, pAlmacen, pCaja, pOperacion)
            ' With no rows, the screen is left as it was.
            If tpDatos.HasRows Then
                While tpDatos.Read
                    If bPrimerRegistro Then
                        MoverVentaAPantalla(tpDatos)
                        MoverProductosAPantalla(tpDatos)
                        bPrimerRegistro = False
                    Else
                        MoverProductosAPantalla(tpDatos)
                    End If
                End While
            End If
        Finally
            ' tpDatos stays Nothing if DatosVenta throws, hence the check; otherwise the reader is
            ' closed even when filling the screen fails.
            If tpDatos IsNot Nothing Then
                tpDatos.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Seller fields are filled only when Vendedor is not null. All client fields and every total
    ''' depend on Cliente not being null, so a sale without a client shows no totals.
    ''' </summary>
    Private Sub MoverVentaAPantalla(ByVal rsData As SqlDataReader)
        If Not IsDBNull(rsData("Vendedor")) Then
            txtVendedor.Text = rsData("Vendedor")
            txtNombreDelVendedor.Text = rsData("NombreDelVendedor")
        End If
        If Not IsDBNull(rsData("Cliente")) Then
            txtCliente.Text = rsData("Cliente")
            txtNombreDelCliente.Text = rsData("Nombre")
            txtSubCliente.Text = rsData("Sub Cliente")
            txtEmpresa.Text = rsData("Empresa").ToString
            txtListaDePrecios.Text = rsData("Lista de precios asignada").ToString
            ' The pattern adds group separators and two decimals, e.g. 1234.5 becomes $1,234.50.
            txtSubTotal.Text = Format(rsData("Global de importe de venta"), "$###,###,###,##0.00")
            txtDescuentoPorCliente.Text = Format(rsData("Global importe de descuento"), "$###,###,###,##0.00")
            txtImpuestos.Text = Format(rsData("Total de impuestos retenidos") + rsData("Total de impuestos trasladados"), "$###,###,###,##0.00")
            txtAportacionExcenta.Text = Format(rsData("Global de aportacion excenta"), "$###,###,###,##0.00")
            ' Total is sale amount plus retained taxes plus transferred taxes plus exempt
            ' contribution; the discount is not part of it. Example: 100 + 0 + 16 + 0 gives
            ' $116.00.
            txtTotalAPagar.Text = Format(rsData("Global de importe de venta") + (rsData("Total de impuestos retenidos") + rsData("Total de impuestos trasladados") + rsData("Global de aportacion excenta")), "$###,###,###,##0.00")
        End If
    End Sub
    ''' <summary>
    ''' Adds a row, then addresses it as RowCount - 1. This relies on the grid having no new-row
    ''' placeholder at the end, which would otherwise be the last row.
    ''' </summary>
    Private Sub MoverProductosAPantalla(ByVal rsData As SqlDataReader)
        dgvCaja.Rows.Add()
        dgvCaja.Item(gc_Secuencia, dgvCaja.RowCount - 1).Value = rsData("Secuencia")
        dgvCaja.Item(gc_Producto, dgvCaja.RowCount - 1).Value = rsData("Producto").ToString.Trim
        dgvCaja.Item(gc_Descripcion, dgvCaja.RowCount - 1).Value = rsData("Descripcion").ToString.Trim
        ' Quantity keeps three decimals, e.g. 2.5 shows as 2.500. Money cells hold formatted
        ' strings, so summing them needs parsing.
        dgvCaja.Item(gc_Cantidad, dgvCaja.RowCount - 1).Value = Format(rsData("Cantidad"), "###,###,###,##0.000")
        dgvCaja.Item(gc_unidad, dgvCaja.RowCount - 1).Value = rsData("Unidad")
        dgvCaja.Item(gc_PrecioPorUnidad, dgvCaja.RowCount - 1).Value = Format(rsData("Precio unitario"), "$###,###,###,##0.00")
        dgvCaja.Item(gc_PrecioPorUnidadCImp, dgvCaja.RowCount - 1).Value = Format(rsData("Precio unitario con impuestos"), "$###,###,###,##0.00")
        dgvCaja.Item(gc_TotalAPagar, dgvCaja.RowCount - 1).Value = Format(rsData("Importe de venta"), "$###,###,###,##0.00")
        dgvCaja.Item(gc_TotalAPagarCImp, dgvCaja.RowCount - 1).Value = Format(rsData("Importe de venta con impuestos"), "$###,###,###,##0.00")
        dgvCaja.Item(gc_Descuento, dgvCaja.RowCount - 1).Value = Format(rsData("Importe de descuento"), "$###,###,###,##0.00")
        dgvCaja.Item(gc_NumeroDeSerie, dgvCaja.RowCount - 1).Value = rsData("Numero de serie").ToString.Trim
        dgvCaja.Item(gc_ImpuestosRetenidos, dgvCaja.RowCount - 1).Value = Format(rsData("Impuestos retenidos"), "$###,###,###,##0.00")
        dgvCaja.Item(gc_ImpuestosTrasladados, dgvCaja.RowCount - 1).Value = Format(rsData("Impuestos trasladados"), "$###,###,###,##0.00")
        dgvCaja.Item(gc_AportacionExcenta, dgvCaja.RowCount - 1).Value = Format(rsData("Importe de aportacion excenta"), "$###,###,###,##0.00")
        dgvCaja.Item(gc_ValorSignificativo, dgvCaja.RowCount - 1).Value = rsData("Valor significativo")
        dgvCaja.Item(gc_ListaSeleccionada, dgvCaja.RowCount - 1).Value = rsData("Lista de precios")
        dgvCaja.Item(gc_ValorEnPuntos, dgvCaja.RowCount - 1).Value = rsData("Puntos por venta")
        ' Always False here; the Modificar and Borrar columns are not set.
        dgvCaja.Item(gc_PermitirFracciones, dgvCaja.RowCount - 1).Value = False
    End Sub


    ''' <summary>
    ''' For an 800x600 control, the product box is 796x345 and the grid 786x325. Totals sit at top
    ''' 477, left 554, the label at top 480 and the observations box at top 500. The bottom 255
    ''' pixels are left for these.
    ''' </summary>
    Private Sub ucVenta_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        gbProductos.Width = Me.Width - 4
        gbProductos.Height = Me.Height - 255

        dgvCaja.Width = gbProductos.Width - 10
        dgvCaja.Height = gbProductos.Height - 20

        gbTotales.Top = Me.Height - 123
        gbTotales.Left = Me.Width - 246

        lblObservaciones.Top = Me.Height - 120
        lblObservaciones.Left = 10

        txtObservaciones.Top = Me.Height - 100
        txtObservaciones.Left = 10
    End Sub

End Class
