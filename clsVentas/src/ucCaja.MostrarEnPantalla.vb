' Fills in and shows the cash-register user control. It copies a line's computed prices, taxes,
' discounts and point values into the dgvCaja grid, and turns a quotation into a sale under a new
' operation number. It also scrolls to the newest row, shows the change due while the sale is
' recorded, and loads a product photo. Each database helper returns an SqlDataReader, which is
' read for its first row at most and then closed. All grid writes go to the row held in the shared
' field cNumeroDeRenglon, so it must point at the intended row beforehand.
Imports System.Data.SqlClient

Partial Public Class ucCaja
    Inherits System.Windows.Forms.UserControl

#Region "Declaracion de Variables Globales a la Clase"

#End Region

#Region "Declaracion de Procedimientos(Sub) y Funciones(Function)'"
    ''' <summary>
    ''' Each argument goes to its own column constant in row cNumeroDeRenglon; the row index is not
    ''' changed here.
    ''' </summary>
    Private Sub MuevePreciosAlGrid(PrecioPorUnidad As Decimal, ImpRetPU As Decimal, ImpTraPU As Decimal,
            PrecioPorUnidadSI As Decimal, TotalGlobalSI As Decimal, TotalGlobal As Decimal,
            Descuento As Decimal, ImporteDescontado As Decimal, ImpuestosRetenidos As Decimal,
            ImpuestosTrasladados As Decimal, AportacionExcenta As Decimal, ValorSignificativo As Integer, ListaDePrecios As Integer, ValorEnPuntos As Decimal)

        MuevePrecioPorUnidadAlGrid(PrecioPorUnidad, cNumeroDeRenglon, dgvCaja, cPrecioPorUnidad)
        MueveImpRetAlGrid(ImpRetPU, cNumeroDeRenglon, dgvCaja, cImpRetPU)
        MueveImpTraAlGrid(ImpTraPU, cNumeroDeRenglon, dgvCaja, cImpTraPU)
        MuevePrecioPorUnidadSIAlGrid(PrecioPorUnidadSI, cNumeroDeRenglon, dgvCaja, cPrecioPorUnidadSI)
        MueveDescuentoAlGrid(Descuento, cNumeroDeRenglon, dgvCaja, cDescuento)
        MueveImpuestosRetenidosAlGrid(ImpuestosRetenidos, cNumeroDeRenglon, dgvCaja, cImpuestosRetenidos)
        MueveImpuestosTrasladadosAlGrid(ImpuestosTrasladados, cNumeroDeRenglon, dgvCaja, cImpuestosTrasladados)
        MueveTotalGlobalSIAlGrid(TotalGlobalSI, cNumeroDeRenglon, dgvCaja, cTotalGlobalSI)
        MueveTotalGlobalAlGrid(TotalGlobal, cNumeroDeRenglon, dgvCaja, cTotalGlobal)
        MueveImporteDescontadoAlGrid(ImporteDescontado, cNumeroDeRenglon, dgvCaja, cImporteDescontado)
        MueveAportacionAlGrid(AportacionExcenta, cNumeroDeRenglon, dgvCaja, cAportacionExcenta)
        MueveValorEnPuntosSeleccionadoAlGrid(ValorEnPuntos, cNumeroDeRenglon, dgvCaja, cValorEnPuntos)
        MueveValorSiginificativoAlGrid(ValorSignificativo, cNumeroDeRenglon, dgvCaja, cValorSignificativo)
        MueveListaSeleccionadaAlGrid(ListaDePrecios, cNumeroDeRenglon, dgvCaja, cListaDePrecios)

    End Sub

    Private Sub MoverRegistroDeCotizacionAVenta()
        Dim dReader As SqlDataReader = Nothing

        ' The new operation number is shown in txtOperacion first, because the move call below
        ' passes that text as the operation for the sale.
        txtOperacion.Text = ObtenerConsecutivoDeOperacionDeCaja(pBaseDeDatos, pServidor, pAlmacen, pCaja, pNombreDeUsuario)
        dReader = oMantOpCaja.MoverCotizacionAVenta(pBaseDeDatos, pServidor, txtCotizacion.Text, pAlmacen, pCaja, txtOperacion.Text, pUsuario)

        If dReader.HasRows Then

            dReader.Read()
            ' Only a "NOK" result raises the message; any other value, or a reader with no rows,
            ' passes silently.
            If dReader.Item("Resultado") = "NOK" Then
                MsgBox("Ha ocurrido un error al mover el registro de cotizacion a venta. Notifique al encargado de sistemas.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR COTIZACION COMO VENTA")
            End If
        End If
        dReader.Close()

    End Sub

    Private Sub MostrarElUltimoRegistroCapturado()
        ' Making the last row the first displayed one scrolls the grid so the most recently
        ' captured row is visible.
        dgvCaja.FirstDisplayedScrollingRowIndex = dgvCaja.Rows.Count - 1
    End Sub

    Private Sub MostrarVentanaDeCambio(CambioAEntregar As Decimal, TipoDeProceso As Integer, ImprimirPrecioSugerido As Boolean, Optional SaldoEnPuntos As Decimal = 0)
        Dim Cambio As frmCambioAEntregar

        Cambio = New frmCambioAEntregar
        ' For example, 1234.5 shows as "1,234.50" and 0.5 as "0.50", because of the final "0"
        ' before the decimal point.
        Cambio.txtCambioAEntregar.Text = Format(CambioAEntregar, "###,###,###,##0.00")

        ' Show is modeless, so RegistrarVenta runs while the change window is visible, and the
        ' window is disposed as soon as it returns.
        Cambio.Show(Me)

        RegistrarVenta(TipoDeProceso, ImprimirPrecioSugerido, SaldoEnPuntos)

        Cambio.Dispose()

    End Sub

    Private Sub MuestraLaFotografiaDelProducto(Producto As String)
        Dim dReader As SqlDataReader = Nothing

        ' Clearing first means a product with no row or no stored photo shows no picture, not the
        ' previous one.
        pbFotografiaProducto.Image = Nothing
        dReader = oMantProductos.ObtenerFotografia(pBaseDeDatos, pServidor, Producto)

        If dReader.HasRows Then
            dReader.Read()

            If Not IsDBNull(dReader.Item("Fotografia")) Then
                pbFotografiaProducto.Image = IIf(IsDBNull(dReader.Item("Fotografia")), Nothing, oProcGenerales.Bytes2Image(dReader.Item("Fotografia")))
            Else
                pbFotografiaProducto.Image = Nothing
            End If

        End If
        dReader.Close()

    End Sub

#End Region

End Class
