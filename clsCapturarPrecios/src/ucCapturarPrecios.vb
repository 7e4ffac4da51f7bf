Imports System.ComponentModel
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports evdeRia.clsMantImpuestos
Imports evdeRia.clsMantListasDePrecios
Imports evdeRia.clsMantPorcGenerales
Imports evdeRia.clsMantTpoDeMoneda
Imports clsProcGenerales.clsProcGenerales

''' <summary>
''' This reusable control shows one product's prices per list. The host sets Servidor, BaseDeDatos,
''' ArrTdMV and TipoDeMoneda first, then either sets Producto, which loads at once, or calls
''' InicializarControl. Setting GrabarDatos to True saves every row, and CodigoDeError and
''' MensajeDeError report the tax check. Several setters do work immediately, so assignment order
''' matters.
''' </summary>
Public Class ucCapturarPrecios
    '==> Variables para datos de Impuestos Retenidos.
    Const ir_Impuesto As Integer = 0
    ''' <summary>
    ''' These indexes must match the order in which the designer adds the dgvImpRet columns,
    ''' IRImpuesto through IRLocalOFederal.
    ''' </summary>
    Const ir_Porcentaje As Integer = 1
    Const ir_IncluirImpuesto As Integer = 2
    Const ir_Descripcion As Integer = 3
    Const ir_RangoOFijo As Integer = 4
    Const ir_ValorMinimo As Integer = 5
    Const ir_ValorMaximo As Integer = 6
    Const ir_Factor As Integer = 7
    Const ir_LocalOFederal As Integer = 8
    Const ir_Columnas As Integer = 9

    '==> Variables para datos de Impuestos Trasladados.
    Const it_Impuesto As Integer = 0
    ''' <summary>
    ''' The same rule applies to dgvImpTra, whose columns are DataGridViewTextBoxColumn1,
    ''' DataGridViewTextBoxColumn2, DataGridViewCheckBoxColumn1 and DataGridViewTextBoxColumn3 to 8,
    ''' in that order.
    ''' </summary>
    Const it_Porcentaje As Integer = 1
    Const it_IncluirImpuesto As Integer = 2
    Const it_Descripcion As Integer = 3
    Const it_RangoOFijo As Integer = 4
    Const it_ValorMinimo As Integer = 5
    Const it_ValorMaximo As Integer = 6
    Const it_Factor As Integer = 7
    Const it_LocalOFederal As Integer = 8
    Const it_Columnas As Integer = 9

    '===> Variables para el grid de ListasDePrecios.
    Const fg_Lista As Integer = 0
    ''' <summary>
    ''' These indexes must match the column layout stored in fgListasDePrecios.ColumnInfo.
    ''' fg_Columnas sizes the row arrays: an array declared with bound 19 has 20 elements, 0 to 19.
    ''' </summary>
    Const fg_PrecioFinal As Integer = 1
    Const fg_DiferenciaGeneral As Integer = 2
    Const fg_DiferenciaLDP As Integer = 3
    Const fg_PUtilidad As Integer = 4
    Const fg_PDescuento As Integer = 5
    Const fg_IDescuento As Integer = 6
    Const fg_ImpRet As Integer = 7
    Const fg_ImpTra As Integer = 8
    Const fg_PrecioDeVenta As Integer = 9
    Const fg_PrecioMN As Integer = 10
    Const fg_ManejarDescuento As Integer = 11
    Const fg_AgotarExistencias As Integer = 12
    Const fg_FechaInicio As Integer = 13
    Const fg_FechaFin As Integer = 14
    Const fg_ValorEnPuntos As Integer = 15
    Const fg_MostrarEnVentas As Integer = 16
    Const fg_CantidadInicial As Integer = 17
    Const fg_CantidadFinal As Integer = 18
    Const fg_Columnas As Integer = 19

    Private ArrPorcentajesG() As Integer
    ''' <summary>
    ''' These are parallel arrays of the selected withheld (IR) and transferred (IT) taxes, one
    ''' element per checked grid row, rebuilt only by ObtenerImpuestosSeleccionados. The price math
    ''' reads only ArrVMaxIR and ArrVMaxIT.
    ''' </summary>
    Private ArrImpIR() As String = Nothing
    Private ArrPorIR() As Integer = Nothing
    Private ArrIIIR() As Boolean = Nothing
    Private ArrDesIR() As String = Nothing
    Private ArrROFIR() As String = Nothing
    Private ArrVMinIR() As Decimal = Nothing
    Private ArrVMaxIR() As Decimal = Nothing
    Private ArrFacIR() As String = Nothing
    Private ArrLOFIR() As String = Nothing
    Private ArrImpIT() As String = Nothing
    Private ArrPorIT() As Integer = Nothing
    Private ArrIIIT() As Boolean = Nothing
    Private ArrDesIT() As String = Nothing
    Private ArrROFIT() As String = Nothing
    Private ArrVMinIT() As Decimal = Nothing
    Private ArrVMaxIT() As Decimal = Nothing
    Private ArrFacIT() As String = Nothing
    Private ArrLOFIT() As String = Nothing

    '==> Variables de inicializacion del Control
    Private Cargando As Boolean = True

    '==> Variables de clases a utilizar
    Private oMantImpuestos As New evdeRia.clsMantImpuestos
    Private oMantListasDePrecios As New evdeRia.clsMantListasDePrecios
    Private oMantPorcGenerales As New evdeRia.clsMantPorcGenerales
    Private oMantTdM As New evdeRia.clsMantTpoDeMoneda
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales

    '==> Variables de propiedades
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pProducto As String = ""
    Private pTipoDeMoneda As String = ""
    Private pArrTdMC() As Decimal
    Private pArrTdMV() As Decimal
    Private pPrecioDeLista As Decimal = 0
    Private pDescuento1 As Decimal = 0
    Private pDescuento2 As Decimal = 0
    Private pDescuento3 As Decimal = 0
    Private pDescuento4 As Decimal = 0
    Private pDescuento5 As Decimal = 0
    Private pCostoUnitario As Decimal = 0
    Private pCantidadDeListas As Integer = 0
    Private pHControles As Boolean = False
    Private pGrabarDatos As Boolean = False

    '==> Variables para devolver el error generado
    Private pCodigoDeError As String = ""
    Private pMensajeDeError As String = ""

    '==> Variables para el manejo del grid de listas de precios.
    Private ColActual As Integer = 0
    Private RowActual As Integer = 0
    Private CeldaProtegida As Boolean = False
    Private cs As CellStyle
    Private cb As CellBorder
    Private rg As CellRange

    '==> Variables para el manejo de colores.
    Private gldp_CY As CellStyle
    Private gldp_RY As CellRange
    Private gldp_CN As CellStyle
    Private gldp_RN As CellRange

    '==> Procedimiento para recibir el nombre del servidor.
    Public WriteOnly Property Servidor As String
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    '==> Procedimiento para recibir el nombre de la BD..
    Public WriteOnly Property BaseDeDatos As String
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property

    '==> Prodecimiento para recibir el codigo del producto que se va a capturar.
    Public WriteOnly Property Producto As String
        Set(ByVal value As String)
            pProducto = value
            ' Comparing with Nothing is a comparison with an empty string, so a blank or all-space
            ' code is stored but nothing is loaded. The value itself must not be Nothing, because
            ' Trim is called on it. Servidor and BaseDeDatos must already be set, since loading
            ' queries the database right here.
            If pProducto.Trim <> Nothing Then
                CargarInformacion()
            End If
        End Set
    End Property

    '==> Prodecimiento para recibir el tipo de moneda que se va a manejar.
    Public WriteOnly Property TipoDeMoneda As String
        Set(value As String)
            pTipoDeMoneda = value

            '==> Actualiza valores de acuerdo al tipo de cambio.
            ActualizaValoresPorCambioDeTipoDeMoneda()
        End Set
    End Property

    '==> Prodecimiento para recibir el arreglo de Tipo de Cambio a Compra.
    Public WriteOnly Property ArrTdMC()
        Set(value)
            pArrTdMC = value
        End Set
    End Property

    '==> Prodecimiento para recibir el arreglo de Tipo de Cambio a Venta.
    Public WriteOnly Property ArrTdMV()
        Set(value)
            ' The array is indexed by the numeric code in TipoDeMoneda, and the selected element
            ' multiplies the discounted price to give the national-currency column. The property
            ' is untyped, so the value assigned must already be a Decimal array.
            pArrTdMV = value
        End Set
    End Property

    '==> Procedimiento para recibir el precio de lista que manejara el producto.
    Public WriteOnly Property PrecioDeLista As Decimal
        Set(ByVal value As Decimal)
            pPrecioDeLista = value
        End Set
    End Property

    '==> Procedimiento para recibir el descuento 1 que manejara el producto.
    Public WriteOnly Property Descuento1 As Decimal
        Set(ByVal value As Decimal)
            pDescuento1 = value
        End Set
    End Property

    '==> Procedimiento para recibir el descuento 2 que manejara el producto.
    Public WriteOnly Property Descuento2 As Decimal
        Set(ByVal value As Decimal)
            pDescuento2 = value
        End Set
    End Property

    '==> Procedimiento para recibir el descuento 3 que manejara el producto.
    Public WriteOnly Property Descuento3 As Decimal
        Set(ByVal value As Decimal)
            pDescuento3 = value
        End Set
    End Property

    '==> Procedimiento para recibir el descuento 4 que manejara el producto.
    Public WriteOnly Property Descuento4 As Decimal
        Set(ByVal value As Decimal)
            pDescuento4 = value
        End Set
    End Property

    '==> Procedimiento para recibir el descuento 5 que manejara el producto.
    Public WriteOnly Property Descuento5 As Decimal
        Set(ByVal value As Decimal)
            pDescuento5 = value
        End Set
    End Property

    '==> Procedimiento para recibir el costo unitario del producto.
    Public WriteOnly Property CostoUnitario As Decimal
        Set(ByVal value As Decimal)
            pCostoUnitario = value
            ' Only the utility percent column is refreshed, from each row's PrecioDeVenta cell;
            ' prices are not recalculated. Nothing happens while the grid holds only its header
            ' row.
            CostoUnitario_TextChanged()
        End Set
    End Property

    '==> Procedimiento para especificar la cantidad de listas de precios que recibira el Grid.
    Public WriteOnly Property CantidadDeListas As Integer
        Set(ByVal value As Integer)
            pCantidadDeListas = value
        End Set
    End Property

    '==> Prodecimiento que habilita o desabilita los controles.
    Public WriteOnly Property HControles As Boolean
        Set(ByVal value As Boolean)
            pHControles = value
            HabilitarControles(pHControles)
        End Set
    End Property

    '==> Procedimiento que indica grabar los datos capturados.
    Public WriteOnly Property GrabarDatos As Boolean
        Set(value As Boolean)
            pGrabarDatos = value
            If pGrabarDatos = True Then
                ' Setting True writes every grid row to the database immediately; False only
                ' stores the flag. The save runs even when the tax check sets CodigoDeError to
                ' IMP-RT, so read CodigoDeError afterwards.
                RegistrarInformacion()
            End If
        End Set
    End Property

    '==> Propiedad que devuelve el codigo de error generado por el control.
    Public ReadOnly Property CodigoDeError As String
        Get
            ' This is empty after a save with at least one tax counted, and "IMP-RT" when neither
            ' tax total is above 0. InicializarControl clears it.
            Return pCodigoDeError
        End Get
    End Property

    '==> Propiedad que devuelve el mensaje de error generado por el control.
    Public ReadOnly Property MensajeDeError As String
        Get
            Return pMensajeDeError
        End Get
    End Property

    '==> Evento after edit del grid de datos que recalcula los precios de las listas.
    Private Sub fgListasDePrecios_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgListasDePrecios.AfterEdit
        Dim Lista As Integer = 0
        Dim DifG As Decimal = 0
        Dim DifL As Decimal = 0
        Dim PrecioFinal As Decimal = 0
        Dim PorcDcto As Decimal = 0
        Dim FactCambioAMN As Decimal = 0
        Dim Renglon As Integer = 0

        '==> Solamente mueve datos cuando se cambia
        '    el precio final o el porcentaje de descuento,
        '    las demas columnas son calculadas presentadas y no
        '    grabadas.
        Renglon = e.Row
        ' Only edits to the final price or the discount percent start a recalculation. Any other
        ' column keeps what was typed and is used only when saving.
        If e.Col = fg_PrecioFinal Or e.Col = fg_PDescuento Then
            ' A cell that is not numeric leaves its variable at 0. A row with an unreadable list
            ' number is therefore treated as list 0 and starts the cascade.
            If IsNumeric(fgListasDePrecios(Renglon, fg_Lista)) = True Then
                Lista = fgListasDePrecios(Renglon, fg_Lista)
            End If
            If IsNumeric(fgListasDePrecios(Renglon, fg_PrecioFinal)) = True Then
                PrecioFinal = fgListasDePrecios(Renglon, fg_PrecioFinal)
            End If
            If IsNumeric(fgListasDePrecios(Renglon, fg_DiferenciaGeneral)) = True Then
                DifG = fgListasDePrecios(Renglon, fg_DiferenciaGeneral)
            End If
            If IsNumeric(fgListasDePrecios(Renglon, fg_DiferenciaLDP)) = True Then
                DifL = fgListasDePrecios(Renglon, fg_DiferenciaLDP)
            End If
            If IsNumeric(fgListasDePrecios(Renglon, fg_PDescuento)) = True Then
                PorcDcto = fgListasDePrecios(Renglon, fg_PDescuento)
            End If

            ' pTipoDeMoneda is a String used as an array index. Late binding converts it to an
            ' integer, so it must hold a numeric code within the bounds of the array given to
            ' ArrTdMV. ArrTdMV must also be assigned before any price cell is edited.
            FactCambioAMN = pArrTdMV(pTipoDeMoneda)

            '==> Calcula precio para lista 0 para enviar este a la funcion
            '    de calculo en cascada, este dato solamente se utilizara
            '    temporalmente,ya que sera actualizado al recalcular la
            '    lista 0
            If Lista = 0 Then
                Dim PorcUtilidad As Decimal = 0
                Dim PrecioMenosDescuento As Decimal = 0
                Dim ImpuestosRetenidos As Decimal = 0
                Dim ImpuestosTrasladados As Decimal = 0
                Dim PrecioMenosImpuestos As Decimal = 0
                Dim PrecioMN As Decimal = 0

                ' CalculaPrecioLista0 always returns DifL as 0, so editing the base row writes 0
                ' into its DiferenciaLDP cell.
                CalculaPrecioLista0(Lista, pCostoUnitario, PrecioFinal, DifG, PorcDcto, FactCambioAMN, Renglon, DifL, PorcUtilidad, PrecioMenosDescuento, ImpuestosRetenidos, ImpuestosTrasladados, PrecioMenosImpuestos, PrecioMN)

                fgListasDePrecios(Renglon, fg_DiferenciaLDP) = DifL
                fgListasDePrecios(Renglon, fg_PUtilidad) = PorcUtilidad
                ' fg_IDescuento holds the price after the discount, not the amount of the
                ' discount. RegistrarInformacion reads it back as PrecioMenosDescuento.
                fgListasDePrecios(Renglon, fg_IDescuento) = Format(PrecioMenosDescuento, "###,###,###,##0.00")
                fgListasDePrecios(Renglon, fg_ImpRet) = Format(ImpuestosRetenidos, "###,###,###,##0.00")
                fgListasDePrecios(Renglon, fg_ImpTra) = Format(ImpuestosTrasladados, "###,###,###,##0.00")
                fgListasDePrecios(Renglon, fg_PrecioDeVenta) = Format(PrecioMenosImpuestos, "###,###,###,##0.00")
                fgListasDePrecios(Renglon, fg_PrecioMN) = Format(PrecioMN, "###,###,###,##0.00")

                '==> Calcula las demas listas en cascada
                For Fila As Integer = 2 To fgListasDePrecios.Rows.Count - 1
                    ' The cascade starts at grid row 2 and takes row 1 as the base list, whichever
                    ' row was edited, so it relies on list 0 sitting in row 1. Each row reads the
                    ' final price just written to the row above, so the loop must run top-down.
                    Dim PLSuperior As Decimal = 0       '==> Precio de la lista superior.

                    ' Every input and output is reset on each row, so a row with non-numeric cells
                    ' gets zeros rather than the previous row's values.
                    Lista = 0
                    DifG = 0
                    DifL = 0
                    PorcDcto = 0
                    FactCambioAMN = 0
                    Renglon = 0
                    PrecioFinal = 0
                    PorcUtilidad = 0
                    PrecioMenosDescuento = 0
                    ImpuestosRetenidos = 0
                    ImpuestosTrasladados = 0
                    PrecioMenosImpuestos = 0
                    PrecioMN = 0

                    '==> Obtiene la lista del renglon.
                    If IsNumeric(fgListasDePrecios(Fila, fg_Lista)) = True Then
                        Lista = fgListasDePrecios(Fila, fg_Lista)
                    End If
                    '==> Obtiene precio de la cascada superior.
                    If IsNumeric(fgListasDePrecios(Fila - 1, fg_PrecioFinal)) = True Then
                        PLSuperior = fgListasDePrecios(Fila - 1, fg_PrecioFinal)
                    End If
                    '==> Obtiene diferencia respecto a la lista general de precio.
                    If IsNumeric(fgListasDePrecios(Fila, fg_DiferenciaGeneral)) = True Then
                        DifG = fgListasDePrecios(Fila, fg_DiferenciaGeneral)
                    End If
                    '==> Obtiene diferencia respecto a la lista de precio actual.
                    If IsNumeric(fgListasDePrecios(Fila, fg_DiferenciaLDP)) = True Then
                        DifL = fgListasDePrecios(Fila, fg_DiferenciaLDP)
                    End If
                    '==> Obtiene porcentaje de descuento para la lista.
                    If IsNumeric(fgListasDePrecios(Fila, fg_PDescuento)) = True Then
                        PorcDcto = fgListasDePrecios(Fila, fg_PDescuento)
                    End If
                    FactCambioAMN = pArrTdMV(pTipoDeMoneda)
                    Renglon = Fila

                    '==> Calcula los valores de la lista en cascada.
                    CalcularEnCascada(Lista, pCostoUnitario, PLSuperior, DifG, DifL, PorcDcto, FactCambioAMN, Renglon, PrecioFinal, PorcUtilidad, PrecioMenosDescuento, ImpuestosRetenidos, ImpuestosTrasladados, PrecioMenosImpuestos, PrecioMN)

                    '==> Actualiza los valores obtenidos en cascada.
                    fgListasDePrecios(Renglon, fg_PrecioFinal) = Format(PrecioFinal, "###,###,###,##0.00")
                    fgListasDePrecios(Renglon, fg_PUtilidad) = PorcUtilidad
                    fgListasDePrecios(Renglon, fg_IDescuento) = Format(PrecioMenosDescuento, "###,###,###,##0.00")
                    fgListasDePrecios(Renglon, fg_ImpRet) = Format(ImpuestosRetenidos, "###,###,###,##0.00")
                    fgListasDePrecios(Renglon, fg_ImpTra) = Format(ImpuestosTrasladados, "###,###,###,##0.00")
                    fgListasDePrecios(Renglon, fg_PrecioDeVenta) = Format(PrecioMenosImpuestos, "###,###,###,##0.00")
                    fgListasDePrecios(Renglon, fg_PrecioMN) = Format(PrecioMN, "###,###,###,##0.00")
                Next
            Else
                '==> Calcula porcentajes para lista diferente a 0
                Dim PorcUtilidad As Decimal = 0
                Dim PrecioMenosDescuento As Decimal = 0
                Dim ImpuestosRetenidos As Decimal = 0
                Dim ImpuestosTrasladados As Decimal = 0
                Dim PrecioMenosImpuestos As Decimal = 0
                Dim PrecioMN As Decimal = 0

                ' A list other than 0 is recalculated alone from its own typed price, and the rows
                ' below keep their values. As in the base branch, this row's DiferenciaLDP cell is
                ' reset to 0.
                CalculaPrecioLista0(Lista, pCostoUnitario, PrecioFinal, DifG, PorcDcto, FactCambioAMN, Renglon, DifL, PorcUtilidad, PrecioMenosDescuento, ImpuestosRetenidos, ImpuestosTrasladados, PrecioMenosImpuestos, PrecioMN)

                fgListasDePrecios(Renglon, fg_DiferenciaLDP) = DifL
                fgListasDePrecios(Renglon, fg_PUtilidad) = PorcUtilidad
                fgListasDePrecios(Renglon, fg_IDescuento) = Format(PrecioMenosDescuento, "###,###,###,##0.00")
                fgListasDePrecios(Renglon, fg_ImpRet) = Format(ImpuestosRetenidos, "###,###,###,##0.00")
                fgListasDePrecios(Renglon, fg_ImpTra) = Format(ImpuestosTrasladados, "###,###,###,##0.00")
                fgListasDePrecios(Renglon, fg_PrecioDeVenta) = Format(PrecioMenosImpuestos, "###,###,###,##0.00")
                fgListasDePrecios(Renglon, fg_PrecioMN) = Format(PrecioMN, "###,###,###,##0.00")
            End If
        End If
    End Sub

    '==> Procedimiento que actualiza en etiqueta si se manejan impuestos para el producto.
    Private Sub chkGravaImpuestos_CheckedChanged(sender As Object, e As EventArgs) Handles chkGravaImpuestos.CheckedChanged
        '==> Asigna mensaje en etiqueta.
        If chkGravaImpuestos.Checked = True Then
            ' chkGravaImpuestos is disabled in the designer and HabilitarControles leaves it
            ' alone, so this fires only when code changes it.
            chkGravaImpuestos.Text = "Si"
        Else
            chkGravaImpuestos.Text = "No"

            '==> Busca todos los impuestos retenidos que se hayan seleccionado e iguala a false.
            Dim idvgrRw As Integer = 0
            ' Setting each include cell to False raises CellValueChanged for that row; the totals
            ' are zeroed below regardless.
            For idvgrRw = 0 To dgvImpRet.RowCount - 1
                '==> Busca impuesto seleccionado, buscando en la columna de seleccion.
                dgvImpRet.Item(ir_IncluirImpuesto, idvgrRw).Value = False
            Next

            '==> Busca todos los impuestos trasladados que se hayan seleccionado e iguala a false.
            For idvgrRw = 0 To dgvImpTra.RowCount - 1
                '==> Busca impuesto seleccionado, buscando en la columna de seleccion.
                dgvImpTra.Item(it_IncluirImpuesto, idvgrRw).Value = False
            Next

            '==> Iguala total de impuestos de sumarizacion a 0.
            txtTotImpRet.Text = 0
            txtTotImpTra.Text = 0
        End If
    End Sub

    '==> Procedimiento que actualiza en etiquetas si se muestran estadisticas.
    Private Sub chbEstadisticas_CheckedChanged(sender As Object, e As EventArgs) Handles chbEstadisticas.CheckedChanged
        If chbEstadisticas.Checked = True Then
            '==> Muestra grafica de estadistica cambiando valor de etiqueta.
            Cursor = Cursors.WaitCursor

            Dim rsDataL As SqlDataReader = Nothing
            Dim rsDataG As SqlDataReader = Nothing

            ' Each showing adds two more chart areas, legends and series, one per reader. They are
            ' removed only by InicializarControl.
            rsDataL = oMantListasDePrecios.ConsultaListasDePreciosPorProducto(pBaseDeDatos, pServidor, pProducto.Trim, True)
            rsDataG = oMantPorcGenerales.ConsultaPorcGeneralesPorNumero(pBaseDeDatos, pServidor)

            '==> Llena la grafica con los porcentajes obtenidos.
            LlenarGraficaDePorcentajesPorLista(rsDataL, rsDataG)
            ' The chart and the grid share the same location and size, so only one of them is
            ' shown at a time.
            chrPLista.Visible = True
            fgListasDePrecios.Visible = False
            chbEstadisticas.Text = "Ocultar Estadistica"

            Cursor = Cursors.Default
        Else
            '==> Oculta grafica de estadistica cambiando valor de etiqueta.
            Cursor = Cursors.WaitCursor

            chrPLista.Visible = False
            fgListasDePrecios.Visible = True
            chbEstadisticas.Text = "Mostrar Estadistica"

            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The total box gets 0 or 1 from the row just changed;
    ''' a full count of checked rows is done only by SumarizaImpuestosRetenidos.
    ''' </summary>
    Private Sub dgvImpRet_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvImpRet.CellValueChanged
        '==> Verifica que el detonador del evento no haya sido el encabezado del grid.
        If e.RowIndex >= 0 Then
            '==> Verifica si es la columna de incluir impuesto.
            If e.ColumnIndex = ir_IncluirImpuesto Then
                '==> Verifica si esta marcado para desmarcar impuesto o marcar impuesto.
                If dgvImpRet.Rows(e.RowIndex).Cells(ir_IncluirImpuesto).Value = False Then
                    '==> Resta uno al sumarizador de impuestos.
                    txtTotImpRet.Text = 0
                Else
                    '==> Suma uno al sumarizador de impuestos.
                    txtTotImpRet.Text = 1
                End If
            End If
        End If
    End Sub

    Private Sub dgvImpTra_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvImpTra.CellValueChanged
        '==> Verifica que el detonador del evento no haya sido el encabezado del grid.
        If e.RowIndex >= 0 Then
            '==> Verifica si es la columna de incluir impuesto.
            If e.ColumnIndex = it_IncluirImpuesto Then
                '==> Verifica si esta marcado para desmarcar impuesto o marcar impuesto.
                If dgvImpTra.Rows(e.RowIndex).Cells(it_IncluirImpuesto).Value = False Then
                    '==> Resta uno al sumarizador de impuestos.
                    txtTotImpTra.Text = 0
                Else
                    '==> Suma uno al sumarizador de impuestos.
                    txtTotImpTra.Text = 1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' CommitEdit makes the checkbox change take effect now instead of when the cell is left. That
    ''' way CellValueChanged fires and the arrays rebuilt next include this click. The arrays must
    ''' be rebuilt before the recalculation, because it reads ArrVMaxIT.
    ''' </summary>
    Private Sub dgvImpTra_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvImpTra.CurrentCellDirtyStateChanged
        '==> Procede solamente si la celda ha sido modificada.
        If dgvImpTra.IsCurrentCellDirty = True Then
            '==> Obliga salvar los cambios, para que 
            '    el que llama pueda identificar que 
            '    ha cambiado el estado.
            dgvImpTra.CommitEdit(DataGridViewDataErrorContexts.Commit)

            '==> Obtiene impuestos seleccionados en el grid.
            ObtenerImpuestosSeleccionados(ArrImpIR, ArrPorIR, ArrIIIR, ArrDesIR, ArrROFIR, ArrVMinIR, ArrVMaxIR, ArrFacIR, ArrLOFIR, ArrImpIT, ArrPorIT, ArrIIIT, ArrDesIT, ArrROFIT, ArrVMinIT, ArrVMaxIT, ArrFacIT, ArrLOFIT)

            '==> Actualiza valores por cambios de estado en totalizadores de impuestos.
            ActualizaValoresPorCambioDeTipoDeMoneda()
        End If
    End Sub

    ''' <summary>
    ''' As for dgvImpTra: the edit is committed so CellValueChanged fires at once, then the
    ''' selected-tax arrays are rebuilt and the prices recalculated.
    ''' </summary>
    Private Sub dgvImpRet_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvImpRet.CurrentCellDirtyStateChanged
        '==> Procede solamente si la celda ha sido modificada.
        If dgvImpRet.IsCurrentCellDirty = True Then
            '==> Obliga salvar los cambios, para que 
            '    el que llama pueda identificar que 
            '    ha cambiado el estado.
            dgvImpRet.CommitEdit(DataGridViewDataErrorContexts.Commit)

            '==> Obtiene impuestos seleccionados en el grid y actualiza valores.
            ObtenerImpuestosSeleccionados(ArrImpIR, ArrPorIR, ArrIIIR, ArrDesIR, ArrROFIR, ArrVMinIR, ArrVMaxIR, ArrFacIR, ArrLOFIR, ArrImpIT, ArrPorIT, ArrIIIT, ArrDesIT, ArrROFIT, ArrVMinIT, ArrVMaxIT, ArrFacIT, ArrLOFIT)
            ActualizaValoresPorCambioDeTipoDeMoneda()
        End If
    End Sub

    '==> Evento enter cell del grid de datos que muestra ayuda sobre columna activa.
    Private Sub fgListasDePrecios_EnterCell(sender As Object, e As EventArgs) Handles fgListasDePrecios.EnterCell
        '==> Obtiene columna y renglon activo.
        ColActual = fgListasDePrecios.Col
        RowActual = fgListasDePrecios.Row

        '==> Muestra mensaje en etiqueta
        If sender.col = fg_PrecioFinal Then
            lblMensaje.Text = "Digite el precio de venta, incluyendo impuestos."
        ElseIf sender.col = fg_PDescuento Then
            lblMensaje.Text = "Especifique un porcentaje de descuento."
        End If

        '==> Establece el color de la celda activa a LightGreen. Pinta las celdas habilitadas para escribir.
        If sender.row > 0 And sender.col > 0 Then
            ' A cell counts as protected purely by its displayed background, SystemColors.Control,
            ' which is the PEGris color. Any new read-only style must use that color or KeyPress
            ' will let typing through. Editable cells switch to the LightGreen style on entry and
            ' to Blanco on leave, replacing whatever style they had.
            If fgListasDePrecios.GetCellStyleDisplay(sender.row, sender.col).BackColor = SystemColors.Control Then
                CeldaProtegida = True
            Else
                CeldaProtegida = False
                ' The LightGreen and Blanco styles are created only in DefinicionDeEstilos, which
                ' is called from InicializarControl.
                gldp_RY = fgListasDePrecios.GetCellRange(sender.row, sender.col, sender.row, sender.col)
                gldp_RY.Style = fgListasDePrecios.Styles("LightGreen")
            End If
        End If
    End Sub

    '==> Elimina las celdas del grid que no son capturables.
    Private Sub fgListasDePrecios_KeyPress(sender As Object, e As KeyPressEventArgs) Handles fgListasDePrecios.KeyPress
        '==> En caso de que la celda activa este protegida, no maneja keypress.
        If CeldaProtegida = True Then
            ' Setting Handled drops the typed character before the grid's editor receives it.
            e.Handled = True
        End If
    End Sub

    '==> Evento leave cell del grid de datos que borra la ayuda sobre columna activa.
    Private Sub fgListasDePrecios_LeaveCell(sender As Object, e As EventArgs) Handles fgListasDePrecios.LeaveCell
        '==> Borra mensaje en etiqueta.
        lblMensaje.Text = ""

        '==> Establece el color de la celda activa a Blanco. Pinta las celdas habilitadas para escribir.
        If sender.row > 0 And sender.col > 0 Then
            Try
                If Not fgListasDePrecios.GetCellStyleDisplay(sender.row, sender.col).BackColor = SystemColors.Control Then
                    ' Any exception while restoring the color is discarded, so leaving a cell
                    ' never raises an error.
                    gldp_RN = fgListasDePrecios.GetCellRange(sender.row, sender.col, sender.row, sender.col)
                    gldp_RN.Style = fgListasDePrecios.Styles("Blanco")
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    '==> Evento de control que ajusta el tamaño de los componentes
    '    visuales segun los cambios de tamaño del control que los
    '    contiene.
    Private Sub ucCapturarPrecios_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' The grid and chart sit at x 246, y 50 in the designer, and at the designer size of 922
        ' by 240 these formulas give 672 by 185. Exceptions are discarded so a resize never
        ' interrupts the host form.
        Try
            '==> Cambia tamaño del grupo de mensajes.
            GroupBox2.Width = Me.Width - 325

            '==> Cambia tamaño de las etiquteas
            'de mensaje y de estadisticas
            lblMensaje.Width = GroupBox2.Width - 5
            ' This overrides the designer's centered alignment on every resize.
            lblMensaje.TextAlign = ContentAlignment.MiddleLeft
            chbEstadisticas.Left = Me.Width - (chbEstadisticas.Width + 5)

            '==> Cambia tamaño del grid de listas de precios.
            fgListasDePrecios.Height = Me.Height - 55
            fgListasDePrecios.Width = Me.Width - 250

            '==> Cambia tamaño de la grafica.
            chrPLista.Height = Me.Height - 55
            chrPLista.Width = Me.Width - 250

            '==> Cambia altura del control de impuestos y el grid.
            tcImpuestos.Height = Me.Height - 68
            dgvImpRet.Height = Me.Height - 100
            dgvImpTra.Height = Me.Height - 100
        Catch ex As Exception

        End Try
    End Sub

    '==> Calcula precios al actualizarse la informacion general del producto.
    Private Sub ActualizaValoresPorCambioDeTipoDeMoneda()
        '==> Declaracion de variables.
        Dim Lista As Integer = 0
        Dim DifG As Decimal = 0
        Dim DifL As Decimal = 0
        Dim PorcDcto As Decimal = 0
        Dim FactCambioAMN As Decimal = 0
        Dim Renglon As Integer = 0
        Dim PrecioFinal As Decimal = 0
        Dim PorcUtilidad As Decimal = 0
        Dim PrecioMenosDescuento As Decimal = 0
        Dim ImpuestosRetenidos As Decimal = 0
        Dim ImpuestosTrasladados As Decimal = 0
        Dim PrecioMenosImpuestos As Decimal = 0
        Dim PrecioMN As Decimal = 0

        '==> Recalcula por renglon en cascada hacia abajo.
        For Fila As Integer = 1 To fgListasDePrecios.Rows.Count - 1
            ' This is a full top-down recalculation of every list row, run when the currency
            ' changes and when a transferred tax is toggled. With only the header row present the
            ' loop does nothing, so TipoDeMoneda can be set before any rows or exchange array
            ' exist.
            Dim PLSuperior As Decimal = 0

            Lista = 0
            DifG = 0
            DifL = 0
            PorcDcto = 0
            FactCambioAMN = 0
            Renglon = 0
            PrecioFinal = 0
            PorcUtilidad = 0
            PrecioMenosDescuento = 0
            ImpuestosRetenidos = 0
            ImpuestosTrasladados = 0
            PrecioMenosImpuestos = 0
            PrecioMN = 0

            '==> Obtiene la lista del renglon.
            If IsNumeric(fgListasDePrecios(Fila, fg_Lista)) = True Then
                Lista = fgListasDePrecios(Fila, fg_Lista)
            End If

            '==> Obtiene precio de la cascada superior o del costo unitario, de
            '    acuerdo a la lista que se este calculando.
            If Fila > 1 Then
                If IsNumeric(fgListasDePrecios(Fila - 1, fg_PrecioFinal)) = True Then
                    PLSuperior = fgListasDePrecios(Fila - 1, fg_PrecioFinal)
                End If
            Else
                ' Row 1 has no row above, so its own final price is the base. It keeps that price
                ' only while its DiferenciaLDP and DiferenciaGeneral are both 0; a 10 there turns
                ' 100 into 110.
                If IsNumeric(fgListasDePrecios(Fila, fg_PrecioFinal)) = True Then
                    PLSuperior = fgListasDePrecios(Fila, fg_PrecioFinal)
                End If
            End If

            '==> Obtiene diferencia respecto a la lista general de precio.
            If IsNumeric(fgListasDePrecios(Fila, fg_DiferenciaGeneral)) = True Then
                DifG = fgListasDePrecios(Fila, fg_DiferenciaGeneral)
            End If
            '==> Obtiene diferencia respecto a la lista de precio actual.
            If IsNumeric(fgListasDePrecios(Fila, fg_DiferenciaLDP)) = True Then
                DifL = fgListasDePrecios(Fila, fg_DiferenciaLDP)
            End If
            '==> Obtiene porcentaje de descuento para la lista.
            If IsNumeric(fgListasDePrecios(Fila, fg_PDescuento)) = True Then
                PorcDcto = fgListasDePrecios(Fila, fg_PDescuento)
            End If

            ' The same index rule as in AfterEdit applies: pTipoDeMoneda must convert to a valid
            ' index into ArrTdMV.
            FactCambioAMN = pArrTdMV(pTipoDeMoneda)
            Renglon = Fila

            '==> Realiza calculos de valores
            CalcularEnCascada(Lista, pCostoUnitario, PLSuperior, DifG, DifL, PorcDcto, FactCambioAMN, Renglon, PrecioFinal, PorcUtilidad, PrecioMenosDescuento, ImpuestosRetenidos, ImpuestosTrasladados, PrecioMenosImpuestos, PrecioMN)

            '==> Actualiza los valores obtenidos en cascada.
            fgListasDePrecios(Renglon, fg_PrecioFinal) = Format(PrecioFinal, "###,###,###,##0.00")
            fgListasDePrecios(Renglon, fg_PUtilidad) = PorcUtilidad
            fgListasDePrecios(Renglon, fg_IDescuento) = Format(PrecioMenosDescuento, "###,###,###,##0.00")
            fgListasDePrecios(Renglon, fg_ImpRet) = Format(ImpuestosRetenidos, "###,###,###,##0.00")
            fgListasDePrecios(Renglon, fg_ImpTra) = Format(ImpuestosTrasladados, "###,###,###,##0.00")
            fgListasDePrecios(Renglon, fg_PrecioDeVenta) = Format(PrecioMenosImpuestos, "###,###,###,##0.00")
            fgListasDePrecios(Renglon, fg_PrecioMN) = Format(PrecioMN, "###,###,###,##0.00")
        Next
    End Sub

    ''' <summary>
    ''' The tax grids are reloaded first, then the selected-tax arrays, then the list rows, because
    ''' later price recalculations read the arrays. Setting Rows.Count to 1 keeps only the header
    ''' row before refilling.
    ''' </summary>
    Public Sub CargarInformacion()
        '==> Declaracion de variables
        Dim rsDataR As SqlDataReader = Nothing
        Dim rsDataL As SqlDataReader = Nothing
        Dim GravaImpuestos As Boolean = False

        '==> Ejecuta el llenado de la parte correspondiente a impuestos.
        Call LlenarGridsDeImpuestos()

        '==> Obtiene impuestos seleccionados en el grid.
        ObtenerImpuestosSeleccionados(ArrImpIR, ArrPorIR, ArrIIIR, ArrDesIR, ArrROFIR, ArrVMinIR, ArrVMaxIR, ArrFacIR, ArrLOFIR, ArrImpIT, ArrPorIT, ArrIIIT, ArrDesIT, ArrROFIT, ArrVMinIT, ArrVMaxIT, ArrFacIT, ArrLOFIT)

        '==> Continua con el llenado de la seccion del grid de listas de precio con su informacion.
        fgListasDePrecios.Rows.Count = 1

        '==> Obtiene las listas de precio del producto, para poder obtener los precios.
        rsDataR = oMantPorcGenerales.ConsultaPorcGeneralesPorNumero(pBaseDeDatos, pServidor)

        If rsDataR.HasRows = True Then
            While rsDataR.Read
                ' One query runs per list. When the product has no row for a list, a zero-filled
                ' row is added instead, so every list in the general percentages gets at least one
                ' row.
                rsDataL = oMantListasDePrecios.ConsultaListasDePreciosPorProductoYLista(pBaseDeDatos, pServidor, pProducto.Trim, rsDataR("Lista"))

                If rsDataL.HasRows = True Then
                    Call MoverDatosListasDePrecios(rsDataL, pTipoDeMoneda, GravaImpuestos)
                Else
                    rsDataL.Close()
                    Call LlenarRenglonesDeListasDePrecios(rsDataR("Lista"), 1)
                End If
            End While
        End If
        rsDataR.Close()

        '==> Selecciona la pestaña de grids.
        tcImpuestos.SelectTab(1)

        '==> Termina inicializacion de control.
        Cargando = False
    End Sub

    '==> Calcula precios al actualizarse el costo unitario del producto.
    Private Sub CostoUnitario_TextChanged()
        '==> Calcula precios solamente si existen renglones de informacion.
        If fgListasDePrecios.Rows.Count > 1 Then
            '==> Obtiene los valores del grid en sus distintos renglones,
            '    y calcula los elementos de porcentaje de utilidad.
            Dim Renglon As Integer = 0
            For Renglon = 1 To fgListasDePrecios.Rows.Count - 1
                fgListasDePrecios(Renglon, fg_PUtilidad) = CalculaPorcentajeDeUtilidad(pCostoUnitario, fgListasDePrecios(Renglon, fg_PrecioDeVenta))
            Next
        End If
    End Sub

    '==> Procedimiento que define los estilos a utilizar en el grid de listas de precios.
    Private Sub DefinicionDeEstilos()
        '==> Pinta el monto del precio menos impuestos de color gris.
        cs = fgListasDePrecios.Styles.Add("PEGris")
        ' The background is SystemColors.Control, the color EnterCell treats as protected.
        cs.BackColor = SystemColors.Control
        cs.Border.Color = SystemColors.ControlDark
        cs.Border.Style = BorderStyleEnum.[Double]

        '==> Para todas las columnas del 1 al Penultimo Renglon, despues del ultimo renglon pinta
        '    con el color en la ultima columna.
        rg = fgListasDePrecios.GetCellRange(1, fg_PrecioDeVenta, fgListasDePrecios.Rows.Count - 1, fg_PrecioDeVenta)
        ' Only rows present at this moment get the gray style.
        ' InicializarControl adds its rows before calling this, but rows added later by
        ' CargarInformacion are not painted, so KeyPress does not treat them as protected.
        rg.Style = fgListasDePrecios.Styles("PEGris")

        '==> Establece el color de la celda activa a LightGreen. Pinta las celdas habilitadas para escribir.
        gldp_CY = fgListasDePrecios.Styles.Add("LightGreen")
        ' The names "LightGreen" and "Blanco" are the keys EnterCell and LeaveCell look up.
        gldp_CY.BackColor = Color.LightGreen
        '==> Establece el color de la celda activa a Blanco. Pinta las celdas habilitadas para escribir.
        gldp_CN = fgListasDePrecios.Styles.Add("Blanco")
        gldp_CN.BackColor = SystemColors.Window
    End Sub

    '==> Procedimiento que habilita o desabilita los controles del componente.
    Private Sub HabilitarControles(Habilitar As Boolean)
        ' chkGravaImpuestos is left out, so it keeps the designer's Enabled = False.
        rbtnPorcentajesG.Enabled = Habilitar
        rbtnPorcentajesL.Enabled = Habilitar
        dgvImpRet.Enabled = Habilitar
        dgvImpTra.Enabled = Habilitar
        tcImpuestos.Enabled = Habilitar
        fgListasDePrecios.Enabled = Habilitar
    End Sub

    '==> Prodecimiento que inicializa los controles con sus valores iniciales.
    Public Sub InicializarControl()
        '==> Declaracion de variables.
        Dim rsDataR As SqlDataReader = Nothing
        Dim rsData As SqlDataReader = Nothing
        Dim rsM1 As SqlDataReader = Nothing
        Dim GravaImpuestos As Boolean = False

        '==> Limpia los renglones del grafico.
        Dim Renglon As Integer = 0
        ' The upper bound is read once, so removing the last item Count times empties the
        ' collection. With 3 areas the loop runs 0 to 2 and removes all three.
        For Renglon = 0 To chrPLista.ChartAreas.Count - 1
            chrPLista.ChartAreas.RemoveAt(chrPLista.ChartAreas.Count - 1)
        Next
        For Renglon = 0 To chrPLista.Legends.Count - 1
            chrPLista.Legends.RemoveAt(chrPLista.Legends.Count - 1)
        Next
        For Renglon = 0 To chrPLista.Series.Count - 1
            chrPLista.Series.RemoveAt(chrPLista.Series.Count - 1)
        Next
        For Renglon = 0 To chrPLista.Titles.Count - 1
            chrPLista.Titles.RemoveAt(chrPLista.Titles.Count - 1)
        Next
        For Renglon = 0 To chrPLista.Annotations.Count - 1
            chrPLista.Annotations.RemoveAt(chrPLista.Annotations.Count - 1)
        Next

        '==> Inicia el llenado de la parte correspondiente a impuestos.
        Call LlenarGridsDeImpuestos()

        '==> Inicia el llenado de la seccion del grid de listas de precio.
        fgListasDePrecios.Rows.Count = 1

        '==> Obtiene las listas de precio del producto, para poder obtener los precios.
        rsM1 = oMantPorcGenerales.ConsultaPorcGeneralesPorNumero(pBaseDeDatos, pServidor)
        ' One zero-filled row is added per list in the general percentages, without reading
        ' product prices. This must happen before DefinicionDeEstilos so the gray style covers
        ' these rows.
        If rsM1.HasRows = True Then
            While rsM1.Read
                Call LlenarRenglonesDeListasDePrecios(rsM1("Lista"), 1)
            End While
        End If
        rsM1.Close()

        '==> Limpia mensajes de error (Codigo/Descripcion).
        pCodigoDeError = ""
        pMensajeDeError = ""

        '==> Define estilos autilizar.
        Call DefinicionDeEstilos()

        '==> Establece visibilidad de grid y grafica.
        fgListasDePrecios.Visible = True
        chrPLista.Visible = False
        ' If the chart was showing, this raises CheckedChanged and switches back to the grid.
        chbEstadisticas.Checked = False

        '==> Selecciona la pestaña de grids.
        tcImpuestos.SelectTab(1)

        '==> Termina inicializacion de control.
        Cargando = False
    End Sub

    '==> Procedimiento que llena la grafica con relacion al campo porcentaje
    Private Sub LlenarGraficaDePorcentajesPorLista(rsDataL As SqlDataReader, rsDataG As SqlDataReader)
        '==> Graficas por porcentaje lista
        Call LlenarPorcentajes(rsDataL, "L")

        '==> Graficas por porcentaje general
        Call LlenarPorcentajes(rsDataG, "G")
    End Sub

    '==> Procedimiento que llena la grafica con relacion al campo porcentaje
    Private Sub LlenarPorcentajes(rsData As SqlDataReader, TpoLista As String)
        '==> Variables y campos a utilizar.
        Dim renglon As Integer = 0
        ' "L" charts the column "Diferencia en relacion a lista base" and "G" charts "Porcentaje".
        ' The reader must carry that column as a number, along with "Lista".
        Dim Campo As String = IIf(TpoLista = "L", "Diferencia en relacion a lista base", "Porcentaje")

        '==> Otras propiedades de la grafica.
        chrPLista.BackColor = Color.Gray

        '==> Construye valores de la grafica.
        Dim area As New DataVisualization.Charting.ChartArea
        area.BorderWidth = 2
        area.BackColor = Color.LightGray
        chrPLista.ChartAreas.Add(area)

        Dim serie As New DataVisualization.Charting.Series
        serie.ChartType = DataVisualization.Charting.SeriesChartType.Column
        serie.IsValueShownAsLabel = True
        serie.LegendText = "Porcentaje Lista"
        serie.BorderWidth = 1
        serie.BorderColor = Color.DarkBlue
        serie.LabelBackColor = Color.Yellow

        Dim legendas As New DataVisualization.Charting.Legend
        legendas.Title = "% de diferencia"
        legendas.BackColor = Color.Yellow
        legendas.IsDockedInsideChartArea = False
        chrPLista.Legends.Add(legendas)

        With rsData
            If .HasRows = True Then

                '==> Liberear memoria de arreglo
                Dim Porcentaje As Integer = 0
                If TpoLista = "G" Then
                    ' For "G" the array is reset to one element and grows by one per row, so it
                    ' ends with exactly one entry per row read.
                    ReDim ArrPorcentajesG(Porcentaje)
                End If

                While .Read

                    '==> Llena arreglo de porcentajes.
                    If TpoLista = "G" Then
                        ReDim Preserve ArrPorcentajesG(Porcentaje)
                    End If

                    '==> Declaracion de objeto puntos
                    Dim punto As New DataVisualization.Charting.DataPoint

                    '==> Llenamos curva
                    Dim x As Double = renglon
                    ' X is the row's ordinal (0, 1, 2 and so on), not the list number; the list
                    ' number appears only in the axis label "L:n".
                    Dim y As Double = rsData.Item(Campo)

                    If TpoLista = "G" Then
                        ArrPorcentajesG(Porcentaje) = rsData.Item(Campo)
                    End If

                    '==> Actuali Arreglo
                    punto.SetValueXY(x, y)

                    '==> Actualiza label
                    punto.AxisLabel = "L:" & rsData.Item("Lista").ToString.Trim

                    If TpoLista = "G" Then
                        '==> Icrementa variables de Porcentaje.
                        Porcentaje += 1
                    End If

                    '==> Incrementa variables de renglon.
                    renglon += 1

                    '==> Agregamos el punto a la curva
                    serie.Points.Add(punto)
                End While
            End If
            .Close()
        End With

        chrPLista.Series.Add(serie)

        ' The axes are rescaled to fit the points just added.
        area.RecalculateAxesScale()
    End Sub

    '==> Procedimiento que realiza consulta a la base de datos, para actualizar
    '    los combos de impuestos, marcando los que se tienen definido para el producto.
    Public Sub LlenarGridsDeImpuestos()
        '==> Declaracion de variables.
        Dim rsDataR As SqlDataReader = Nothing

        '==> Limpiar renglones del GRID antes de empezar a añadir y/o copiar datos.
        dgvImpRet.Rows.Clear()

        '==> Iguala total de impuestos de sumarizacion a 0.
        txtTotImpRet.Text = 0
        txtTotImpTra.Text = 0

        '==> Obtiene impuestos retenidos definidos.
        rsDataR = oMantImpuestos.ConsultaDatosImpuestos(pBaseDeDatos, pServidor, "R")            '(Impuesto Retenido)

        '==> Llena los combos con los datos obtenidos.
        If rsDataR.HasRows = True Then
            LlenarDGVImpRet(rsDataR)
        Else
            rsDataR.Close()
            '==> Si no se tienen impuestos retenidos, establece renglon con datos vacios.
            With dgvImpRet
                ' When no taxes of this type exist, one blank row is added with minimum and
                ' maximum "0", and the grid is disabled. Its include cell stays empty, which
                ' compares as False, so it is never picked up as a selected tax.
                .Rows.Add(New String(9) {})
                .Item(ir_Impuesto, 0).Value = ""      '==> Impuesto
                .Item(ir_Porcentaje, 0).Value = ""      '==> Porcentaje
                .Item(ir_Descripcion, 0).Value = ""      '==> Descripcion.
                .Item(ir_RangoOFijo, 0).Value = ""      '==> Tipo (Fijo/Rango)
                .Item(ir_ValorMinimo, 0).Value = "0"     '==> Valor minimo.
                .Item(ir_ValorMaximo, 0).Value = "0"     '==> Valor Maximo.
                .Item(ir_Factor, 0).Value = ""      '==> Factor
                .Item(ir_LocalOFederal, 0).Value = ""      '==> Tipo (Local/Federal)
            End With

            '==> Inicializa etiqueta de impuestos retenidos
            txtTotImpRet.Text = Format(0, "$###,###,###,##0.00")
            dgvImpRet.Enabled = False
        End If

        '==> Limpiar renglones del GRID antes de empezar a añadir y/o copiar datos.
        dgvImpTra.Rows.Clear()

        '==> Obtiene impuestos trasladados definidos.
        rsDataR = oMantImpuestos.ConsultaDatosImpuestos(pBaseDeDatos, pServidor, "T")            '(Impuesto Trasladado)

        '==> Llena los combos con los datos obtenidos.
        If rsDataR.HasRows = True Then
            LlenarDGVImpTra(rsDataR)
        Else
            rsDataR.Close()
            '==> Si no se tienen impuestos trasladados, establece renglon con datos vacios.
            With dgvImpTra
                .Rows.Add(New String(9) {})
                .Item(it_Impuesto, 0).Value = ""      '==> Impuesto
                .Item(it_Porcentaje, 0).Value = ""      '==> Porcentaje
                .Item(it_Descripcion, 0).Value = ""      '==> Descripcion.
                .Item(it_RangoOFijo, 0).Value = ""      '==> Tipo (Fijo/Rango)
                .Item(it_ValorMinimo, 0).Value = "0"     '==> Valor minimo.
                .Item(it_ValorMaximo, 0).Value = "0"     '==> Valor Maximo.
                .Item(it_Factor, 0).Value = ""      '==> Factor
                .Item(it_LocalOFederal, 0).Value = ""      '==> Tipo (Local/Federal)
            End With

            '==> Inicializa etiqueta de impuestos trasladados
            txtTotImpTra.Text = Format(0, "$###,###,###,##0.00")
            dgvImpTra.Enabled = False
        End If
    End Sub

    '==> Procedimiento que llena la informacion del grid de impuestos Retenidos.
    Private Sub LlenarDGVImpRet(rsData As SqlDataReader)
        '==> Declaracion de variables.
        Dim rsDataR As SqlDataReader = Nothing
        Dim renglon As Integer = 0

        '==> Oculta grid para motrar informacion (que no cause efecto visual).
        dgvImpRet.Visible = False

        '==> Limpiar renglones del GRID antes de empezar a añadir y/o copiar datos.
        dgvImpRet.Rows.Clear()

        '==> Deshabilita grid.
        dgvImpRet.Enabled = False

        While rsData.Read
            '==> Llena reglones del grid
            With dgvImpRet
                .Rows.Add(New String(9) {})
                .Item(ir_Impuesto, renglon).Value = rsData("Impuesto").ToString.Trim
                .Item(ir_Porcentaje, renglon).Value = rsData("Porcentaje").ToString.Trim                        '(Campo auxiliar)
                .Item(ir_IncluirImpuesto, renglon).Value = False
                .Item(ir_Descripcion, renglon).Value = rsData("Descripcion").ToString.Trim
                .Item(ir_RangoOFijo, renglon).Value = rsData("RangoOFijo").ToString.Trim                        '(Campo auxiliar)
                .Item(ir_ValorMinimo, renglon).Value = rsData("ValorMinimo").ToString.Trim
                .Item(ir_ValorMaximo, renglon).Value = rsData("ValorMaximo").ToString.Trim
                .Item(ir_Factor, renglon).Value = rsData("Factor").ToString.Trim                                '(Campo auxiliar)
                .Item(ir_LocalOFederal, renglon).Value = rsData("LocalOFederal").ToString.Trim                  '(Campo auxiliar)
            End With

            '==> Icrementa variables de renglon.
            renglon += 1
        End While

        '==> Verifica si se han agregado impuestos al grid.
        If dgvImpRet.RowCount > 0 Then
            '==> Actualiza combos, con impuestos registrados para el producto e incrementa descuento y contador de impuestos.
            rsDataR = oMantImpuestos.ConsultaImpuestosPorProdListaTDI(pBaseDeDatos, pServidor, pProducto, 0, "R")                                                      '(Impuesto retenido)
            If rsDataR.HasRows = True Then
                ' Only the first returned row is read, so at most one withheld tax is marked. It
                ' is matched on ClaveImpuesto and LlaveToC against the Impuesto and Porcentaje
                ' columns.
                rsDataR.Read()
                With dgvImpRet
                    For RowI = 0 To .RowCount - 1                                                              '==> Marca valores en el grid
                        If .Item(ir_Impuesto, RowI).Value = rsDataR("ClaveImpuesto") And .Item(ir_Porcentaje, RowI).Value = rsDataR("LlaveToC") Then
                            .Item(ir_IncluirImpuesto, RowI).Value = True                                                         '==> Incluir Impuesto
                            Exit For
                        End If
                    Next
                End With
            End If
            rsDataR.Close()
        End If

        '==> Sumariza Impuestos Retenidos.
        Call SumarizaImpuestosRetenidos()

        ' The reader passed in is closed here, by this method rather than by its caller.
        rsData.Close()
        dgvImpRet.Enabled = True
        dgvImpRet.Visible = True
    End Sub

    '==> Procedimiento que llena la informacion del grid de impuestos Trasladados.
    Private Sub LlenarDGVImpTra(rsData As SqlDataReader)
        '==> Declaracion de variables.
        Dim rsDataR As SqlDataReader = Nothing
        Dim renglon As Integer = 0

        '==> Oculta grid para motrar informacion (que no cause efecto visual).
        dgvImpTra.Visible = False

        '==> Limpiar renglones del GRID antes de empezar a añadir y/o copiar datos.
        dgvImpTra.Rows.Clear()

        '==> Deshabilita grid.
        dgvImpTra.Enabled = False

        While rsData.Read
            '==> Llena reglones del grid
            With dgvImpTra
                .Rows.Add(New String(9) {})
                .Item(it_Impuesto, renglon).Value = rsData("Impuesto").ToString.Trim
                .Item(it_Porcentaje, renglon).Value = rsData("Porcentaje").ToString.Trim                        '(Campo auxiliar)
                .Item(it_IncluirImpuesto, renglon).Value = False
                .Item(it_Descripcion, renglon).Value = rsData("Descripcion").ToString.Trim
                .Item(it_RangoOFijo, renglon).Value = rsData("RangoOFijo").ToString.Trim                        '(Campo auxiliar)
                .Item(it_ValorMinimo, renglon).Value = rsData("ValorMinimo").ToString.Trim
                .Item(it_ValorMaximo, renglon).Value = rsData("ValorMaximo").ToString.Trim
                .Item(it_Factor, renglon).Value = rsData("Factor").ToString.Trim                            '(Campo auxiliar)
                .Item(it_LocalOFederal, renglon).Value = rsData("LocalOFederal").ToString.Trim                     '(Campo auxiliar)

            End With

            '==> Icrementa variables de renglon.
            renglon += 1
        End While

        '==> Verifica si se han agregado impuestos al grid.
        If dgvImpTra.RowCount > 0 Then
            '==> Actualiza combos, con impuestos registrados para el producto e incrementa descuento y contador de impuestos.
            rsDataR = oMantImpuestos.ConsultaImpuestosPorProdListaTDI(pBaseDeDatos, pServidor, pProducto, 0, "T")                                                      '(Impuesto trasladado)
            If rsDataR.HasRows = True Then
                ' Every returned row is matched on ClaveImpuesto and Porcentaje. Each marks at
                ' most one grid row, and any match checks chkGravaImpuestos.
                While rsDataR.Read
                    With dgvImpTra
                        For RowI = 0 To .RowCount - 1                                                              '==> Marca valores en el grid
                            If .Item(it_Impuesto, RowI).Value = rsDataR("ClaveImpuesto") And .Item(it_Porcentaje, RowI).Value = rsDataR("Porcentaje") Then
                                .Item(it_IncluirImpuesto, RowI).Value = True                                                         '==> Incluir Impuesto
                                chkGravaImpuestos.Checked = True
                                Exit For
                            End If
                        Next
                    End With
                End While
            End If
            rsDataR.Close()
        End If

        '==> Sumariza Impuestos Trasladados.
        Call SumarizaImpuestosTrasladados()

        rsData.Close()
        dgvImpTra.Enabled = True
        dgvImpTra.Visible = True
    End Sub

    '==> Llena los renglones del grid de listas de precio, con las listas especificadas
    '    en los parametros de porcentajes generales.
    Private Sub LlenarRenglonesDeListasDePrecios(ListaDePrecios As Integer, ListasALlenar As Integer)
        '==> Declaracion de variables
        Dim ArrayDatos(fg_Columnas) As Object

        '==> Llena renglones del grid.
        fgListasDePrecios.AddItem(ArrayDatos)
        '==> Lista
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_Lista) = ListaDePrecios
        '==> Precio de venta.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_PrecioDeVenta) = 0
        '==> Diferencia en relacion a lista base.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_DiferenciaGeneral) = 0
        '==> Diferencia en relacion a lista de precio.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_DiferenciaLDP) = 0
        '==> Porcentaje de utilidad.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_PUtilidad) = 0
        '==> Porcentaje de descuento.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_PDescuento) = 0
        '==> Importe de descuento.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_IDescuento) = 0
        '==> Impuestos retenidos.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_ImpRet) = 0
        '==> Impuestos trasladados.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_ImpTra) = 0
        '==> Precio final.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_PrecioFinal) = 0
        '==> Precio en moneda nacional.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_PrecioMN) = Format(0, "$###,###,###,##0.00")
        '==> Maneja descuento.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_ManejarDescuento) = False
        '==> Agota existencias.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_AgotarExistencias) = False
        '==> Fecha de inicio.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_FechaInicio) = Nothing
        '==> Fecha de fin.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_FechaFin) = Nothing
        '==> Valor en puntos.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_ValorEnPuntos) = 0
        '==> Cantidad inicial
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_CantidadInicial) = 0
        '==> Cantidad final
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_CantidadFinal) = 0
        '==> Muestra en ventas.
        fgListasDePrecios(fgListasDePrecios.Rows.Count - 1, fg_MostrarEnVentas) = False
    End Sub

    '==> Obtiene los impuestos que sean retenidos o trasladados seleccionados por el usuario.
    Private Sub ObtenerImpuestosSeleccionados(ByRef ArrImpIR() As String,
                                              ByRef ArrPorIR() As Integer,
                                              ByRef ArrIIIR() As Boolean,
                                              ByRef ArrDesIR() As String,
                                              ByRef ArrROFIR() As String,
                                              ByRef ArrVMinIR() As Decimal,
                                              ByRef ArrVMaxIR() As Decimal,
                                              ByRef ArrFacIR() As String,
                                              ByRef ArrLOFIR() As String,
                                              ByRef ArrImpIT() As String,
                                              ByRef ArrPorIT() As Integer,
                                              ByRef ArrIIIT() As Boolean,
                                              ByRef ArrDesIT() As String,
                                              ByRef ArrROFIT() As String,
                                              ByRef ArrVMinIT() As Decimal,
                                              ByRef ArrVMaxIT() As Decimal,
                                              ByRef ArrFacIT() As String,
                                              ByRef ArrLOFIT() As String)
        '==> Declaracion de variables.
        Dim Renglon As Integer = 0
        Dim SiguienteRenglon As Integer = 0

        ' ReDim to (0) leaves one default element, so after this call the arrays are never Nothing
        ' and always hold at least one entry. With nothing selected that entry is empty text and
        ' 0. RegistrarInformacion relies on its 0 Porcentaje to skip it, and the tax functions add
        ' nothing for it.
        ReDim ArrImpIR(0)
        ReDim ArrPorIR(0)
        ReDim ArrIIIR(0)
        ReDim ArrDesIR(0)
        ReDim ArrROFIR(0)
        ReDim ArrVMinIR(0)
        ReDim ArrVMaxIR(0)
        ReDim ArrFacIR(0)
        ReDim ArrLOFIR(0)

        ReDim ArrImpIT(0)
        ReDim ArrPorIT(0)
        ReDim ArrIIIT(0)
        ReDim ArrDesIT(0)
        ReDim ArrROFIT(0)
        ReDim ArrVMinIT(0)
        ReDim ArrVMaxIT(0)
        ReDim ArrFacIT(0)
        ReDim ArrLOFIT(0)

        '==> Cotizaciones del dgvImpRet.
        For Renglon = 0 To dgvImpRet.Rows.Count - 1
            '==> Verifica que seleccione cotizacion.
            If dgvImpRet(ir_IncluirImpuesto, Renglon).Value = True Then
                '==> Genera arreglo con datos obtenidos en el grid.
                ReDim Preserve ArrImpIR(SiguienteRenglon)
                ' The nine arrays grow together, so one index always describes one selected tax.
                ' With rows 1 and 3 checked, index 0 holds row 1 and index 1 holds row 3.
                ReDim Preserve ArrPorIR(SiguienteRenglon)
                ReDim Preserve ArrIIIR(SiguienteRenglon)
                ReDim Preserve ArrDesIR(SiguienteRenglon)
                ReDim Preserve ArrROFIR(SiguienteRenglon)
                ReDim Preserve ArrVMinIR(SiguienteRenglon)
                ReDim Preserve ArrVMaxIR(SiguienteRenglon)
                ReDim Preserve ArrFacIR(SiguienteRenglon)
                ReDim Preserve ArrLOFIR(SiguienteRenglon)

                ArrImpIR(SiguienteRenglon) = dgvImpRet(ir_Impuesto, Renglon).Value.ToString                 '(Clave)
                ' The Porcentaje text is converted to Integer, so a fractional value is rounded,
                ' with ties going to the even number (16.5 becomes 16).
                ArrPorIR(SiguienteRenglon) = dgvImpRet(ir_Porcentaje, Renglon).Value                               '(Porcentaje)
                ArrIIIR(SiguienteRenglon) = dgvImpRet(ir_IncluirImpuesto, Renglon).Value                      '==> Cotizacion seleccionada.
                ArrDesIR(SiguienteRenglon) = dgvImpRet(ir_Descripcion, Renglon).Value.ToString               '(Descripcion).
                ArrROFIR(SiguienteRenglon) = dgvImpRet(ir_RangoOFijo, Renglon).Value.ToString               '(RangoOFijo).
                ArrVMinIR(SiguienteRenglon) = dgvImpRet(ir_ValorMinimo, Renglon).Value                             '(Valor minimo).
                ' The editable "%" column is the rate used by the price math and saved as TasaImp.
                ArrVMaxIR(SiguienteRenglon) = dgvImpRet(ir_ValorMaximo, Renglon).Value                             '(Valor maximo).
                ArrFacIR(SiguienteRenglon) = dgvImpRet(ir_Factor, Renglon).Value.ToString                   '(Factor).
                ArrLOFIR(SiguienteRenglon) = dgvImpRet(ir_LocalOFederal, Renglon).Value.ToString            '(Local O Federal)

                SiguienteRenglon += 1
            End If
        Next

        ' The transferred-tax arrays are filled from index 0, independently of the withheld ones.
        SiguienteRenglon = 0

        '==> Cotizaciones del dgvImpTra.
        For Renglon = 0 To dgvImpTra.Rows.Count - 1
            '==> Verifica que seleccione cotizacion.
            If dgvImpTra(it_IncluirImpuesto, Renglon).Value = True Then
                '==> Genera arreglo con datos obtenidos en el grid.
                ReDim Preserve ArrImpIT(SiguienteRenglon)
                ReDim Preserve ArrPorIT(SiguienteRenglon)
                ReDim Preserve ArrIIIT(SiguienteRenglon)
                ReDim Preserve ArrDesIT(SiguienteRenglon)
                ReDim Preserve ArrROFIT(SiguienteRenglon)
                ReDim Preserve ArrVMinIT(SiguienteRenglon)
                ReDim Preserve ArrVMaxIT(SiguienteRenglon)
                ReDim Preserve ArrFacIT(SiguienteRenglon)
                ReDim Preserve ArrLOFIT(SiguienteRenglon)

                ArrImpIT(SiguienteRenglon) = dgvImpTra(it_Impuesto, Renglon).Value.ToString                 '(Clave)
                ArrPorIT(SiguienteRenglon) = dgvImpTra(it_Porcentaje, Renglon).Value                          '(Porcentaje)
                ArrIIIT(SiguienteRenglon) = dgvImpTra(it_IncluirImpuesto, Renglon).Value                      '==> Cotizacion seleccionada.
                ArrDesIT(SiguienteRenglon) = dgvImpTra(it_Descripcion, Renglon).Value.ToString               '(Descripcion).
                ArrROFIT(SiguienteRenglon) = dgvImpTra(it_RangoOFijo, Renglon).Value.ToString               '(RangoOFijo).
                ArrVMinIT(SiguienteRenglon) = dgvImpTra(it_ValorMinimo, Renglon).Value                           '(Valor minimo).
                ArrVMaxIT(SiguienteRenglon) = dgvImpTra(it_ValorMaximo, Renglon).Value                           '(Valor maximo).
                ArrFacIT(SiguienteRenglon) = dgvImpTra(it_Factor, Renglon).Value.ToString                   '(Factor).
                ArrLOFIT(SiguienteRenglon) = dgvImpTra(it_LocalOFederal, Renglon).Value.ToString            '(Local O Federal)
                SiguienteRenglon += 1
            End If
        Next
    End Sub

    '==> Metodo que dispara el procedimiento para la actualizacion del producto
    '    en la lista de precios seleccionada.
    Private Sub RegistrarInformacion()
        '==> Declaracion variables.
        Dim TotImpRet As Decimal = 0
        Dim TotImpTra As Decimal = 0

        '==> Verifica que se haya especificado un impuesto (retenido o trasladado) para el producto.
        If IsNumeric(txtTotImpRet.Text) = True Then
            ' The text boxes hold 0/1 flags or counts of checked taxes, not amounts. Any value
            ' above 0 passes the check and forces chkGravaImpuestos on.
            TotImpRet = txtTotImpRet.Text
        End If
        If IsNumeric(txtTotImpTra.Text) = True Then
            TotImpTra = txtTotImpTra.Text
        End If
        If TotImpRet > 0 Or TotImpTra > 0 Then
            If chkGravaImpuestos.Checked = False Then
                '==> Señala que el producto paga impuestos.
                chkGravaImpuestos.CheckState = CheckState.Checked
            End If
            '==> El producto tiene agregado impuestos y/o captura precios-
            '    no realiza validacion, o borra los errores posteriores.
            pCodigoDeError = ""
            pMensajeDeError = ""
        Else
            If TotImpRet = 0 And TotImpTra = 0 Then
                '==> No ha especificado un impuesto retenido o trasladado para el producto.
                pCodigoDeError = "IMP-RT"
                pMensajeDeError = "No ha especificado un impuesto (Retenido/Trasladado) para el producto"
            End If
        End If

        '==> Busca en el grid una lista con cambios y los actualiza.
        Dim Renglon As Integer = 0
        ' Every list row is written, whether it changed or not.
        For Renglon = 1 To fgListasDePrecios.Rows.Count - 1
            '==> Inicializacion de variables.
            Dim Lista As Integer = 0
            Dim DifG As Decimal = 0
            Dim TpoDifG As String = ""
            Dim PrecioFinal As Decimal = 0
            Dim PrecioDeVenta As Decimal = 0
            Dim Descuento As Decimal = 0
            Dim PrecioMenosDescuento As Decimal = 0
            Dim ImpuestosRetenidos As Decimal = 0
            Dim ImpuestosTrasladados As Decimal = 0
            Dim AportacionExcenta As Decimal = 0
            Dim ManejaDescuento As Boolean = False
            Dim HastaAgotarExistencias As Boolean = False
            Dim FechaDesde As Object = Nothing
            Dim FechaHasta As Object = Nothing
            Dim ValorEnPuntos As Decimal = 0
            Dim CantidadInicialDeProductoParaPrecio As Decimal = 0
            Dim CantidadFinalDeProductoParaPrecio As Decimal = 0

            '==> Extrae los valores del renglon.
            If IsNumeric(fgListasDePrecios(Renglon, fg_Lista)) = True Then
                Lista = fgListasDePrecios(Renglon, fg_Lista)
            End If
            ' The mode radio buttons choose which difference is saved: "% Grales." takes
            ' DiferenciaGeneral and "% Lista de Precios" takes DiferenciaLDP. TpoDifG is "-" for a
            ' negative value and "+" otherwise, including zero.
            If rbtnPorcentajesG.Checked = True Then
                '==> Toma la diferencia en relacion a lista base.
                If IsNumeric(fgListasDePrecios(Renglon, fg_DiferenciaGeneral)) = True Then
                    DifG = fgListasDePrecios(Renglon, fg_DiferenciaGeneral)
                End If

                '==> Asigna mensaje.
                If DifG < 0 Then
                    TpoDifG = "-"
                Else
                    TpoDifG = "+"
                End If
            ElseIf rbtnPorcentajesL.Checked = True Then
                '==> Toma la diferencia en relacion a lista base.
                If IsNumeric(fgListasDePrecios(Renglon, fg_DiferenciaLDP)) = True Then
                    DifG = fgListasDePrecios(Renglon, fg_DiferenciaLDP)
                End If

                '==> Asigna mensaje.
                If DifG < 0 Then
                    TpoDifG = "-"
                Else
                    TpoDifG = "+"
                End If
            End If

            '==> Toma el precio final.
            If IsNumeric(fgListasDePrecios(Renglon, fg_PrecioFinal)) = True Then
                ' The final price, taxes included, is what goes to the PrecioDeVenta parameter of
                ' the save.
                PrecioFinal = fgListasDePrecios(Renglon, fg_PrecioFinal)
            End If
            '==> Toma el precio de venta.
            If IsNumeric(fgListasDePrecios(Renglon, fg_PrecioDeVenta)) = True Then
                PrecioDeVenta = fgListasDePrecios(Renglon, fg_PrecioDeVenta)
            End If
            '==> Toma el descuento que maneja la lista de precio.
            If IsNumeric(fgListasDePrecios(Renglon, fg_PDescuento)) = True Then
                Descuento = fgListasDePrecios(Renglon, fg_PDescuento)
            End If
            '==> Toma el precio menos el descuento.
            If IsNumeric(fgListasDePrecios(Renglon, fg_IDescuento)) = True Then
                PrecioMenosDescuento = fgListasDePrecios(Renglon, fg_IDescuento)
            End If
            '==> Toma el flag de maneja descuento.
            If fgListasDePrecios(Renglon, fg_ManejarDescuento) = True Then
                ' Dates are taken only when the row handles a discount and is not marked "until
                ' stock runs out". Otherwise they stay Nothing, and
                ' ActualizarListaDePrecioDelProducto sends empty text.
                ManejaDescuento = True
                '==> Verifica si no existen existencias.
                If fgListasDePrecios(Renglon, fg_AgotarExistencias) = True Then
                    HastaAgotarExistencias = True
                    FechaDesde = Nothing
                    FechaHasta = Nothing
                Else
                    HastaAgotarExistencias = False
                    '==> Toma la fecha de inicio para el descuento.
                    FechaDesde = fgListasDePrecios(Renglon, fg_FechaInicio)
                    '==> Toma la fecha de fin para el descuento.
                    FechaHasta = fgListasDePrecios(Renglon, fg_FechaFin)
                End If
            Else
                '==> No maneja descuentos para la lista de precio actual.
                HastaAgotarExistencias = False
                FechaDesde = Nothing
                FechaHasta = Nothing
            End If
            '==> Toma valor en puntos.
            If IsNumeric(fgListasDePrecios(Renglon, fg_ValorEnPuntos)) = True Then
                ValorEnPuntos = fgListasDePrecios(Renglon, fg_ValorEnPuntos)
            End If
            '==> Toma cantidad inicial de producto para el precio.
            If IsNumeric(fgListasDePrecios(Renglon, fg_CantidadInicial)) = True Then
                CantidadInicialDeProductoParaPrecio = fgListasDePrecios(Renglon, fg_CantidadInicial)
            End If
            '==> Toma cantidad final de producto para el precio.
            If IsNumeric(fgListasDePrecios(Renglon, fg_CantidadFinal)) = True Then
                CantidadFinalDeProductoParaPrecio = fgListasDePrecios(Renglon, fg_CantidadFinal)
            End If

            '==> Ejecuta la actualizacion por cada lencon del grid.
            If ActualizarListaDePrecioDelProducto(pProducto, Lista, DifG, TpoDifG, PrecioFinal, Descuento, ImpuestosRetenidos, ImpuestosTrasladados, AportacionExcenta, ManejaDescuento, HastaAgotarExistencias, FechaDesde, FechaHasta, ValorEnPuntos, CantidadInicialDeProductoParaPrecio, CantidadFinalDeProductoParaPrecio) = True Then
                '==> Actualiza impuestos retenidos para existir en la
                '    tabla Producto listas de precios impuestos.
                If Not IsNothing(ArrPorIR) Then
                    ' Secuencia is the array index for withheld taxes and index + 1 for
                    ' transferred taxes.
                    For IndR = 0 To UBound(ArrPorIR)
                        Dim ClaveImpuesto As String = ""
                        Dim Porcentaje As Integer = 0
                        Dim TasaImp As Decimal = 0
                        Dim ImpuestoCalculado As Decimal = 0
                        Dim TpoIR As String = ""

                        If IsNumeric(ArrPorIR(IndR)) Then                                                                                                                   '==> Obtenemos impuestos del grid correspondientes a retenciones.
                            ' Entries with Porcentaje 0 are skipped, including the single empty
                            ' entry left when nothing is selected.
                            If ArrPorIR(IndR) > 0 Then
                                ClaveImpuesto = ArrImpIR(IndR)
                                Porcentaje = ArrPorIR(IndR)
                                ' TasaImp comes from the editable "%" column, and the tax is that
                                ' percent of the discounted price read from the grid: 170 at 10
                                ' gives 17.
                                TasaImp = ArrVMaxIR(IndR)

                                '==> Evalua que el impuesto sea fijo o porcentual, obtiene el importe 
                                '    segun si es porcentaje se obtiene el importe del precio, en caso de 
                                '    fijo el importe obtenido del impuesto.
                                ImpuestoCalculado = PrecioMenosDescuento * (TasaImp / 100)
                                TpoIR = ArrDesIR(IndR)
                            End If
                        End If

                        ' The first failed write stops the remaining withheld taxes for this list,
                        ' but transferred taxes are still written. Any non-empty description
                        ' satisfies TpoIR > "".
                        If TasaImp > 0 Or (ImpuestoCalculado > 0 And TpoIR > "") Then
                            If ActualizarValoresDeImpuestos(pProducto, Lista, IndR, "R", ClaveImpuesto, TpoIR, Porcentaje, TasaImp, 0, ImpuestoCalculado) = False Then
                                Exit For
                            End If
                        End If
                    Next
                End If

                '==> Actualiza impuestos trasladados para existir en la
                '    tabla Producto listas de precios impuestos.
                If Not IsNothing(ArrPorIT) Then
                    For IndR = 0 To UBound(ArrPorIT)
                        Dim ClaveImpuesto As String = ""
                        Dim Porcentaje As Integer = 0
                        Dim TasaImp As Decimal = 0
                        Dim ImpuestoCalculado As Decimal = 0
                        Dim TpoIT As String = ""

                        If IsNumeric(ArrPorIT(IndR)) Then                                                                                                                   '==> Obtenemos impuestos del grid correspondientes a traslados.
                            If ArrPorIT(IndR) > 0 Then
                                ClaveImpuesto = ArrImpIT(IndR)
                                Porcentaje = ArrPorIT(IndR)
                                TasaImp = ArrVMaxIT(IndR)

                                '==> Evalua que el impuesto sea fijo o porcentual, obtiene el importe 
                                '    segun si es porcentaje se obtiene el importe del precio, en caso de 
                                '    fijo el importe obtenido del impuesto.
                                ImpuestoCalculado = PrecioMenosDescuento - PrecioDeVenta
                                ' The stored amount is the discounted price minus the price
                                ' without taxes: 116 and 100 give 16.
                                TpoIT = ArrDesIT(IndR)
                            End If
                        End If

                        ' This runs for every entry with no filter, and its result is ignored, so
                        ' a failure shows its message box and the loop goes on.
                        Call ActualizarValoresDeImpuestos(pProducto, Lista, IndR + 1, "T", ClaveImpuesto, TpoIT, Porcentaje, TasaImp, ImpuestoCalculado, 0)
                    Next
                End If
            End If
        Next
    End Sub

    '==> Sumariza el grid para saber si se han agregado impuestos adicionales en el
    '    renglon de impuestos retenidos.
    Private Sub SumarizaImpuestosRetenidos()
        '==> Declaracion de variables.
        Dim TotalDeImpuestosRetenidos As Decimal = 0

        '==> Por cada uno de los renglones verifica si esta marcado en celda de seleccion.
        For Renglon = 0 To dgvImpRet.Rows.Count - 1
            ' A cell left empty, as in the placeholder row, evaluates as False and is not counted.
            If dgvImpRet.Rows(Renglon).Cells(ir_IncluirImpuesto).Value Then
                '==> Marcado en celda de seleccion
                TotalDeImpuestosRetenidos += 1
            End If
        Next

        ' The count is stored as text, and RegistrarInformacion only checks whether it is above 0.
        txtTotImpRet.Text = TotalDeImpuestosRetenidos
    End Sub

    '==> Sumariza el grid para saber si se han agregado impuestos adicionales en el
    '    renglon de impuestos trasladados.
    Private Sub SumarizaImpuestosTrasladados()
        '==> Declaracion de variables.
        Dim TotalDeImpuestosTrasladados As Decimal = 0

        '==> Por cada uno de los renglones verifica si esta marcado en celda de seleccion.
        For Renglon = 0 To dgvImpTra.Rows.Count - 1
            If dgvImpTra.Rows(Renglon).Cells(it_IncluirImpuesto).Value Then
                '==> Marcado en celda de seleccion
                TotalDeImpuestosTrasladados += 1
            End If
        Next

        txtTotImpTra.Text = TotalDeImpuestosTrasladados
    End Sub

    '==> Procedimiento que maneja la manipulación de los datos enviados para su proceso en el grid.
    Private Sub MoverDatosListasDePrecios(rsLDP As SqlDataReader, TipoDeMoneda As Integer, ByRef GravaImpuestos As Boolean)
        ' CargarInformacion calls this only for readers with rows, so from there the grid always
        ' ends enabled and the reader closed.
        If rsLDP.HasRows = True Then
            '==> Mientras existan renglones por mover.
            With fgListasDePrecios
                While rsLDP.Read

                    '==> Liga el control de grids para el grupo actual.
                    If rsLDP("Lista") = 0 Then
                        ' The "Grava impuestos" flag is taken only from the list-0 row.
                        GravaImpuestos = rsLDP("Grava impuestos")
                    End If

                    '==> Llena reglones del grid
                    Dim ArrayData(fg_Columnas) As Object
                    ' One grid row is added per reader row. ManejarDescuento is set whenever
                    ' Descuento is not 0, and MostrarEnVentas is False when the utility percent is
                    ' negative. PrecioMN is "Precio final" rounded to six decimals, times the
                    ' ArrTdMV element for pTipoDeMoneda.
                    .AddItem(ArrayData)

                    '==> Mueve datos al grid por columna.
                    '==> Lista
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_Lista) = rsLDP("Lista")
                    '==> Precio de venta.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_PrecioFinal) = rsLDP("Precio de venta")
                    '==> Porcentaje de diferencia.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_DiferenciaGeneral) = rsLDP("Porcentaje")
                    '==> Diferencia en relacion a lista base.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_DiferenciaLDP) = rsLDP("Diferencia en relacion a lista base")
                    '==> Porcentaje de utilidad.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_PUtilidad) = oProcGenerales.CalcularPorcentajeDeUtilidad(pCostoUnitario, rsLDP("Precio de venta"))
                    '==> Porcentaje de descuento.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_PDescuento) = rsLDP("Descuento")
                    '==> Importe sin iva ni descuento.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_IDescuento) = oProcGenerales.PrecioMenosDescuento(rsLDP("Precio de venta"), rsLDP("Descuento"))
                    '==> Impuestos retenidos.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_ImpRet) = rsLDP("Impuestos retenidos")
                    '==> Impuestos trasladados.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_ImpTra) = rsLDP("Impuestos trasladados")
                    '==> Precio de venta.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_PrecioDeVenta) = rsLDP("Precio menos impuestos")
                    '==> Precio en moneda nacional.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_PrecioMN) = Format(Math.Round(rsLDP("Precio final"), 6) * pArrTdMV(pTipoDeMoneda), "$###,###,###,##0.00")
                    '==> Maneja descuento.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_ManejarDescuento) = IIf(rsLDP("Descuento") = 0, False, True)
                    '==> Agota existencias.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_AgotarExistencias) = rsLDP("Hasta agotar existencias")
                    '==> Fecha de inicio.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_FechaInicio) = rsLDP("Vigencia desde")
                    '==> Fecha de fin.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_FechaFin) = rsLDP("Vigencia hasta")
                    '==> Valor en puntos.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_ValorEnPuntos) = rsLDP("Valor en puntos")
                    '==> Cantidad inicial de producto para precio.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_CantidadInicial) = rsLDP("Cantidad inicial de producto para precio")
                    '==> Cantidad final de producto para precio.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_CantidadFinal) = rsLDP("Cantidad final de producto para precio")
                    '==> Muestra en ventas.
                    .Item(fgListasDePrecios.Rows.Count - 1, fg_MostrarEnVentas) = IIf(.Item(fgListasDePrecios.Rows.Count - 1, fg_PUtilidad) < 0, False, True)
                End While
            End With
            rsLDP.Close()
            fgListasDePrecios.Enabled = True
        Else
            fgListasDePrecios.Enabled = False
        End If
    End Sub

    '==> Registra la informacion referente al Precio del producto.
    Private Function ActualizarListaDePrecioDelProducto(Producto As String,
                                                       Lista As Integer,
                                                       DiferenciaEnRelacionAListaBase As Decimal,
                                                       AfectacionEnRelacionAListaBase As String,
                                                       PrecioDeVenta As Decimal,
                                                       Descuento As Decimal,
                                                       ImpuestosRetenidos As Decimal,
                                                       ImpuestosTrasladados As Decimal,
                                                       AportacionExcenta As Decimal,
                                                       ManejaDescuento As Boolean,
                                                       HastaAgotarExistencias As Boolean,
                                                       FechaDesde As Object,
                                                       FechaHasta As Object,
                                                       ValorEnPuntos As Decimal,
                                                       CantidadInicialDeProductoParaPrecio As Decimal,
                                                       CantidadFinalDeProductoParaPrecio As Decimal) As Boolean
        '==> Declaracion de variables.
        Dim ActualizacionCorrecta As Boolean = True
        Dim rsDataR As SqlDataReader = Nothing

        '==> Ejecuta la actualizacion del Producto en listas de precios.
        rsDataR = oMantListasDePrecios.RegrabarPrecioEnLDP(pBaseDeDatos,
                                                           pServidor,
                                                           Producto,
                                                           Lista,
                                                           DiferenciaEnRelacionAListaBase,
                                                           PrecioDeVenta,
                                                           Descuento,
                                                           0,
                                                           0,
                                                           0,
                                                           IIf(ManejaDescuento, HastaAgotarExistencias, 0),
                                                           IIf(ManejaDescuento, IIf(HastaAgotarExistencias, "", FechaDesde), ""),
                                                           IIf(ManejaDescuento, IIf(HastaAgotarExistencias, "", FechaHasta), ""),
                                                           ValorEnPuntos,
                                                           CantidadInicialDeProductoParaPrecio,
                                                           CantidadFinalDeProductoParaPrecio)

        '==> Verifica si se actualizo la informacion en la tabla del Producto en lista de precio.
        If rsDataR.HasRows = True Then
            rsDataR.Read()
            ' Any Resultado other than "NOK" counts as success. A "NOK" or an empty result shows a
            ' modal message box and returns False, and the caller then skips that row's tax
            ' writes.
            If rsDataR("Resultado") = "NOK" Then
                '==> Muestra el error generado en el proceso y termina la ejecucion del prepros.
                MsgBox("Ha ocurrido un error al actualizar los datos del producto para esa lista de precios CodError[" & rsDataR("Codigo de error") & "]", MsgBoxStyle.Critical, "ERROR AL ACTUALIZAR INFORMACION")
                ActualizacionCorrecta = False
            End If
        Else
            '==> Muestra el error generado en el proceso y termina la ejecucion del prepros.
            MsgBox("Ha ocurrido un error al actualizar los datos del producto para esa lista de precios. [No se obtuvo respuesta]", MsgBoxStyle.Critical, "ERROR AL ACTUALIZAR INFORMACION")
            ActualizacionCorrecta = False
        End If
        rsDataR.Close()

        '==> Devuelve valor de control.
        Return ActualizacionCorrecta
    End Function

    '==> Registra la informacion referente al los impuestos por lista de precio del producto.
    Private Function ActualizarValoresDeImpuestos(Producto As String,
                                                  Lista As Integer,
                                                  Secuencia As Integer,
                                                  TipoDeImpuesto As String,
                                                  ClaveImpuesto As String,
                                                  Impuesto As String,
                                                  Porcentaje As Integer,
                                                  Tasa As Decimal,
                                                  ImpuestoCalculado As Decimal,
                                                  ImpuestoFijo As Decimal) As Boolean
        '==> Declaracion de variables.
        Dim ActualizacionCorrecta As Boolean = True
        Dim rsDataR As SqlDataReader = Nothing

        '==> Ejecuta la actualizacion del Producto en impuestos por lista de precios.
        rsDataR = oMantImpuestos.RegrabarImpuestosPorLDP(pBaseDeDatos, pServidor, Producto, Lista, Secuencia, TipoDeImpuesto, ClaveImpuesto, Impuesto, Porcentaje, Tasa, ImpuestoCalculado, ImpuestoFijo)

        '==> Verifica si se actualizo la informacion en la tabla del Producto en lista de precio.
        If rsDataR.HasRows = True Then
            rsDataR.Read()
            ' The same result rule applies: "NOK" or no rows returns False with a message box, and
            ' anything else counts as success.
            If rsDataR("Resultado") = "NOK" Then
                '==> Muestra el error generado en el proceso y termina la ejecucion del prepros.
                MsgBox("Ha ocurrido un error al actualizar los datos del producto para esa lista de precios CodError[" & rsDataR("Codigo de error") & "]", MsgBoxStyle.Critical, "ERROR AL ACTUALIZAR INFORMACION")
                ActualizacionCorrecta = False
            End If
        Else
            '==> Muestra el error generado en el proceso y termina la ejecucion del prepros.
            MsgBox("Ha ocurrido un error al actualizar los datos del producto para esa lista de precios. [No se obtuvo respuesta]", MsgBoxStyle.Critical, "ERROR AL ACTUALIZAR INFORMACION")
            ActualizacionCorrecta = False
        End If
        rsDataR.Close()

        '==> Devuelve valor de control.
        Return ActualizacionCorrecta
    End Function

    '==> Funcion que calcula la diferencia en relacion a la lista base.
    Private Function CalcularDiferenciaEnRelacionAListaBase(PrecioBase As Decimal, PrecioDeVenta As Decimal) As Decimal
        '==> Declaracion de variables.
        Dim DiferenciaEnRelacionAlPrecioBase As Decimal = 0

        '==> Calcula la diferencia.
        DiferenciaEnRelacionAlPrecioBase = (PrecioDeVenta * 100) / PrecioBase
        ' PrecioBase must not be 0, because Decimal division by zero throws. A base of 100 and a
        ' sale price of 90 give 90 - 100 = -10.
        DiferenciaEnRelacionAlPrecioBase -= 100         '==> Ajustar para dejar el resultado en escala de 100 y facilitar su manejo.

        '==> Devolver resultados.
        Return DiferenciaEnRelacionAlPrecioBase
    End Function

    '==> Procedimiento que calcula las distintas Listas de Precios siguiendo el procedimiento de cascada.
    '    Siendo la Lista 1, respecto a la Lista 0.
    '    Siendo la Lista {Renglon - 1}, respecto a valores precargados en el renglon fila.
    Private Function CalcularEnCascada(Lista As Integer, CostoUnitario As Decimal, PLSuperior As Decimal, DifG As Decimal, DifL As Decimal, PorcDcto As Decimal, FactCambioAMN As Decimal, ByVal Renglon As Integer, ByRef PrecioFinal As Decimal, ByRef PorcUtilidad As Decimal, ByRef PVtaMenosDcto As Decimal, ByRef TotImpRet As Decimal, ByRef TotImpTra As Decimal, ByRef PrecMenosImp As Decimal, ByRef PrecioMN As Decimal) As Boolean
        '==> Declaracion de variables.
        Dim ProcesoOK As Boolean = False
        ' DifL is used whenever it is not exactly 0, and DifG only when DifL is 0. The chosen
        ' percentage raises or lowers the price of the row above: with 200 above, -10 gives 180
        ' and +5 gives 210, rounded to two decimals. The function returns False on every path, so
        ' results travel only through the ByRef arguments.
        Dim DifLTmp As Decimal = 0

        '==> Selecciona diferencia menor, la cual tiende a afectar el calculo,
        '    seleccion entre los porcentajes L (Contra la lista 0), G (Contra la lista superior).
        DifLTmp = IIf(DifL <> 0, DifL, DifG)

        '==> Calcula el nuevo Precio Final para la lista de precio N iterando respecto a la lista de precio N-1.
        PrecioFinal = CalculaNuevoPrecioFinal(PLSuperior, DifLTmp)

        '==> Calcula el porcentaje de la utilidad de la lista de precio.
        PorcUtilidad = CalculaPorcentajeDeUtilidad(pCostoUnitario, PrecioFinal)

        '==> Calcula el precio menos el porcentaje de descuento.
        PVtaMenosDcto = CalculaPrecioMenosDescuento(PrecioFinal, PorcDcto)

        '==> Calcula el importe del impuesto retenido.
        TotImpRet = CalculaImpuestosRetenidos(ArrVMaxIR, PVtaMenosDcto)

        '==> Calcula el importe del impuesto trasladado.
        TotImpTra = CalculaImpuestosTrasladados(ArrVMaxIT, PVtaMenosDcto)

        '==> Calcula el precio menos el importe de impuestos retenidos y trasladados.
        PrecMenosImp = CalculaPrecioDeVenta(PVtaMenosDcto, TotImpRet, TotImpTra)

        '==> Calcula el precio en MN de la lista.
        PrecioMN = CalculaPrecioEnMonedaNacional(PVtaMenosDcto, FactCambioAMN)

        '==> Devuelve valores calculados
        Return ProcesoOK
    End Function

    '==> Funcion que calcula los impuestos retenidos (%)
    Private Function CalculaImpuestosRetenidos(ByRef ArrPorIR() As Decimal, PrecioMenosDescuento As Decimal) As Decimal
        '==> Declaracion de variables.
        Dim ImpuestosRetenidos As Decimal = 0

        ' Callers pass ArrVMaxIR, the "%" column values of the selected withheld taxes. With
        ' nothing selected the array holds a single 0, so the result is 0.
        If Not IsNothing(ArrPorIR) Then
            '==> Calcula impuestos retenidos.
            For IRDA = 0 To UBound(ArrPorIR)
                ImpuestosRetenidos += Math.Round(PrecioMenosDescuento * (ArrPorIR(IRDA) / 100), 6)
            Next
        End If

        '==> Devuelve valor calculado.
        Return ImpuestosRetenidos
    End Function

    '==> Funcion que calcula los impuestos trasladados (%)
    Private Function CalculaImpuestosTrasladados(ArrVMaxIT() As Decimal, PrecioMenosDescuento As Decimal) As Decimal
        '==> Declaracion de variables.
        Dim ImpuestosTrasladados As Decimal = 0
        Dim ImporteBase As Decimal = 0

        If Not IsNothing(ArrVMaxIT) Then
            '==> Ajuste de precio final, debido al calculo en base
            '    a porcentaje que se les da a los impuestos trasladados
            '    incluidos.
            '==> Calcula la base.
            For ITDA = 0 To UBound(ArrVMaxIT)
                ' The price is treated as tax-inclusive: 116 at 16 gives a base of 116 / 1.16 =
                ' 100 and a tax of 16. A rate of 0 gives a tax of 0. The base is rounded to six
                ' decimals.
                ImporteBase = Math.Round(PrecioMenosDescuento / (1 + (ArrVMaxIT(ITDA) / 100)), 6)
                '==> Calcula impuestos trasladados.
                ImpuestosTrasladados += (PrecioMenosDescuento) - ImporteBase
            Next
        End If

        '==> Devuelve el importe del impuesto trasladado.
        Return ImpuestosTrasladados
    End Function

    '==> Funcion que calcula el precio final de la lista, tomando en consideracion el porcentaje utilidad
    '    incluido en la capatura inicial.
    Private Function CalculaNuevoPrecioFinal(PLSuperior As Decimal, DiferenciaLDP As Decimal) As Decimal
        '==> Declaracion de variables.
        Dim PrecioFinal As Decimal = 0

        '==> Se multiplica el porcentaje por -1. debido a quela porsentaje
        '    en relacion a la lista anterior viene como % de pérdida.
        DiferenciaLDP *= -1

        '==> Calcula precio.
        PrecioFinal = Math.Round(PLSuperior - ((PLSuperior * DiferenciaLDP) / 100), 2)

        '==> Devuelve importe calculado.
        Return PrecioFinal
    End Function

    '==> Funcion que calcula el porcentaje de utilidad del producto.
    Private Function CalculaPorcentajeDeUtilidad(CostoUnitario As Decimal, PrecioFinal As Decimal) As Decimal
        '==> Declaracion de variables
        Dim PorcUtilidad As Decimal = 0

        ' A cost of 0 or less returns 0 instead of dividing by zero.
        If CostoUnitario > 0 Then
            '==> Se obtiene porcentaje de utilidad con 6 decimales, para poder ajustarlos a dos.
            '    esto, ya que al obtener datos malos manda errores de calculos.
            '    Se calculan nuevos precios y porcentaje de perdida y uti para lista de precio.
            PorcUtilidad = Math.Round((PrecioFinal * 100) / CostoUnitario, 6)
            ' A cost of 80 and a price of 100 give 125 - 100 = 25.
            PorcUtilidad = PorcUtilidad - 100
        End If

        '==> Devuelve el porcentaje de utilidad.
        Return PorcUtilidad
    End Function

    '==> Calculo del Precio de Venta antes de impuestos.
    Private Function CalculaPrecioDeVenta(PrecioMenosDescuento As Decimal, ImpRet As Decimal, ImpTra As Decimal) As Decimal
        '==> Declaracion de variables.
        Dim PrecioDeVenta As Decimal = 0

        '==> Calcula precio.
        PrecioDeVenta = Math.Round(PrecioMenosDescuento - (ImpRet + ImpTra), 6)

        '==> Devuelve importe calculado.
        Return PrecioDeVenta
    End Function

    '==> Funcion que calcula el precio en Moneda Nacional.
    Private Function CalculaPrecioEnMonedaNacional(PrecioFinal As Decimal, ValorDeCambio As Decimal) As Decimal
        '==> Declaracion de variables.
        Dim BaseADescontar As Decimal = 0

        '==> Calcula el precio por el valor de cambio.
        BaseADescontar = PrecioFinal * ValorDeCambio

        '==> Devuelve importe calculado.
        Return BaseADescontar
    End Function

    '==> Funcion para calcular porcentajes para la lista base.
    Private Function CalculaPrecioLista0(Lista As Integer, CostoUnitario As Decimal, PrecioBase As Decimal, DifG As Decimal, PorcDcto As Decimal, FactCambioAMN As Decimal, Renglon As Integer, ByRef DifL As Decimal, ByRef PorcUtilidad As Decimal, ByRef PVtaMenosDcto As Decimal, ByRef TotImpRet As Decimal, ByRef TotImpTra As Decimal, ByRef PrecMenosImp As Decimal, ByRef PrecioMN As Decimal) As Boolean
        '==> Declaracion de variables.
        Dim ProcesoOK As Boolean = False

        '==> La lista base no tiene diferencia respecto a otra lista.
        DifL = 0

        '==> Calcula el porcentaje de la utilidad de la lista de precio.
        PorcUtilidad = CalculaPorcentajeDeUtilidad(pCostoUnitario, PrecioBase)

        '==> Calcula el precio menos el porcentaje de descuento.
        PVtaMenosDcto = CalculaPrecioMenosDescuento(PrecioBase, PorcDcto)

        '==> Calcula el importe del impuesto retenido.
        TotImpRet = CalculaImpuestosRetenidos(ArrVMaxIR, PVtaMenosDcto)

        '==> Calcula el importe del impuesto trasladado.
        TotImpTra = CalculaImpuestosTrasladados(ArrVMaxIT, PVtaMenosDcto)

        '==> Calcula el precio menos el importe de impuestos retenidos y trasladados.
        PrecMenosImp = CalculaPrecioDeVenta(PVtaMenosDcto, TotImpRet, TotImpTra)

        '==> Calcula el precio en MN de la lista.
        PrecioMN = CalculaPrecioEnMonedaNacional(PVtaMenosDcto, FactCambioAMN)

        '==> Devuelve valores calculados
        Return ProcesoOK
    End Function

    '==> Funcion que calcula el precio menos el descuento.
    Private Function CalculaPrecioMenosDescuento(PrecioBase As Decimal, PorcDescuento As Decimal) As Decimal
        '==> Declaracion de variables.
        Dim CalculoDePrecioMenosDescuento As Decimal = 0

        '==> Aplica el descuento solamente cuando el porcentaje es mayor a cero.
        If PorcDescuento > 0 Then
            ' 200 with a 15 percent discount gives 170, rounded to six decimals.
            CalculoDePrecioMenosDescuento = Math.Round(PrecioBase - (PrecioBase * (PorcDescuento / 100)), 6)
        Else
            ' Zero or negative percentages leave the price unchanged.
            CalculoDePrecioMenosDescuento = PrecioBase
        End If

        '==> Devuelve importe calculado.
        Return CalculoDePrecioMenosDescuento
    End Function
End Class
