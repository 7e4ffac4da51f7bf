' Builds a Renmeno addenda by filling caller-owned structures, passed ByRef, from invoice header
' values, a detail grid and two lists of per-line tax arrays. Header text is trimmed, the date is
' written as yyyy-MM-dd, and the amount in words comes from a shared clsImporteALetra instance.
' The detail grid is turned into parallel arrays using the gd_ column indices. Withholdings and
' transferred taxes are each grouped by type and rate, with amounts summed and rates divided by
' 100. Any structure part that a branch does not reach keeps whatever the caller's variable held
' before.
Option Explicit On

Imports System.Data.SqlClient
Imports clsProcGenerales
Imports clsImporteALetra
Module mdlProcesosGenerales
    ''' <summary>
    ''' One converter instance is created for the module and is used by every call to produce
    ''' importeConLetra.
    ''' </summary>
    Private oImporteEnLetra As New clsImporteALetra.clsImporteALetra

    ''' <summary>
    ''' Every string argument must be non-Nothing because each one is trimmed. xDetImpRet(0) and
    ''' xDetImpTra(0) must be arrays, because their first cells are read before any other check.
    ''' </summary>
    Public Function ArmarAddenda(xTipoDeDocumento As String, xFecha As Date, xFolio As String, xOrdenDeCompra As String, xReferencia1 As String, xReferencia2 As String,
                                        xTipoDeMoneda As String, xTipoDeCambio As Decimal, xCodigo As String, xDetalle As Object(,), xPlantaEntrega As String,
                                        xDctoTipo As String, xDctoDesc As String, xDctoImp As Decimal, xSubTotal As Decimal, xDetImpRet As Object, xDetImpTra As Object, xTotal As Decimal,
                                        xMoneda As Object, ByRef Factura As clsRenmeno.Renmeno.Factura, ByRef Moneda As clsRenmeno.Renmeno.Factura.Moneda,
                                        ByRef Proveedor As clsRenmeno.Renmeno.Factura.Proveedor, ByRef Entrega As clsRenmeno.Renmeno.Factura.Entrega,
                                        ByRef Detalle As clsRenmeno.Renmeno.Factura.Detalles.Detalle, ByRef Descuentos As clsRenmeno.Renmeno.Factura.Descuentos,
                                        ByRef Subtotal As clsRenmeno.Renmeno.Factura.Subtotal, ByRef Traslado As clsRenmeno.Renmeno.Factura.Traslados.Traslado,
                                        ByRef Retencion As clsRenmeno.Renmeno.Factura.Retenciones.Retencion, ByRef Total As clsRenmeno.Renmeno.Factura.Total) As Integer
        Dim jImp As Integer = 0
        ' Each entry is one column: row 0 is the type, row 1 the rate, row 2 the summed amount,
        ' and row 3 is carried along but never copied to the output; row 4 is never written.
        Dim xRetencIID(4, 0) As Object
        Dim xTrasladI(4, 0) As Object
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim l As Integer = 0

        ' The version is fixed and does not depend on any argument.
        Factura.version = "1.0"
        Factura.tipoDocumento = xTipoDeDocumento.Trim
        Factura.fecha = Format(xFecha, "yyyy-MM-dd")
        Factura.folio = xFolio.Trim
        Factura.ordenCompra = xOrdenDeCompra.Trim
        Factura.referencia1 = xReferencia1.Trim
        Factura.referencia2 = xReferencia2.Trim

        Moneda.tipoMoneda = xTipoDeMoneda.Trim
        Moneda.tipoCambio = xTipoDeCambio
        ' The words are built from xTotal and xMoneda; xTipoDeMoneda only sets tipoMoneda.
        Moneda.importeConLetra = oImporteEnLetra.ImporteALetra(xTotal, xMoneda)

        Proveedor.codigo = xCodigo.Trim

        Entrega.plantaEntrega = xPlantaEntrega.Trim
        ' The address parts are always blank; only the plant is taken from the arguments.
        Entrega.calle = ""
        Entrega.noExterior = ""
        Entrega.noInterior = ""
        Entrega.codigoPostal = ""

        ' The grid is columns by lines, so a 9 by 3 grid has UBound(xDetalle, 2) = 2 and every
        ' array gets three elements, 0 to 2. When xDetalle is Nothing, Detalle keeps the caller's
        ' arrays.
        If Not IsNothing(xDetalle) Then
            ReDim Detalle.noLineaArticulo(UBound(xDetalle, 2))
            ReDim Detalle.codigoArticulo(UBound(xDetalle, 2))
            ReDim Detalle.descripcion(UBound(xDetalle, 2))
            ReDim Detalle.unidad(UBound(xDetalle, 2))

            ReDim Detalle.cantidad(UBound(xDetalle, 2))
            ReDim Detalle.precioSinIVA(UBound(xDetalle, 2))
            ReDim Detalle.precioConIVA(UBound(xDetalle, 2))
            ReDim Detalle.importeSinIVA(UBound(xDetalle, 2))
            ReDim Detalle.importeConIVA(UBound(xDetalle, 2))

            For jGD As Integer = 0 To UBound(xDetalle, 2)
                ' The Select copies only columns 0 to 8, so extra columns are ignored. With fewer
                ' columns, the arrays for the missing ones keep their default values.
                For iGD As Integer = 0 To UBound(xDetalle, 1)
                    Select Case (iGD)
                        Case gd_Secuencia
                            Detalle.noLineaArticulo(jGD) = xDetalle(gd_Secuencia, jGD)
                        Case gd_Producto
                            Detalle.codigoArticulo(jGD) = xDetalle(gd_Producto, jGD)
                        Case gd_Descripcion
                            Detalle.descripcion(jGD) = xDetalle(gd_Descripcion, jGD)
                        Case gd_Unidad
                            Detalle.unidad(jGD) = xDetalle(gd_Unidad, jGD)
                        Case gd_Cantidad
                            Detalle.cantidad(jGD) = xDetalle(gd_Cantidad, jGD)
                        Case gd_PrecioXUnidadSI
                            Detalle.precioSinIVA(jGD) = xDetalle(gd_PrecioXUnidadSI, jGD)
                        Case gd_PrecioXUnidad
                            Detalle.precioConIVA(jGD) = xDetalle(gd_PrecioXUnidad, jGD)
                        Case gd_TotalSI
                            Detalle.importeSinIVA(jGD) = xDetalle(gd_TotalSI, jGD)
                        Case gd_Total
                            Detalle.importeConIVA(jGD) = xDetalle(gd_Total, jGD)
                    End Select
                Next
            Next
        End If

        ' A non-blank type copies all three discount fields. A blank one resets them, so values
        ' left from an earlier call never carry over.
        If xDctoTipo.Trim > "" Then
            Descuentos.tipo = xDctoTipo.Trim
            Descuentos.descripcion = xDctoDesc.Trim
            Descuentos.importe = xDctoImp
        Else
            Descuentos.tipo = ""
            Descuentos.descripcion = ""
            Descuentos.importe = 0
        End If

        Subtotal.importe = xSubTotal

        ' When the first cell of slot 0 is Nothing, the whole withholding section is skipped and
        ' Retencion keeps the caller's arrays.
        If Not IsNothing(xDetImpRet(0)(0, 0)) Then
            Dim xPrincipal As Boolean = True
            ' Slots are read in order and the first Nothing slot stops the scan, so rows in any
            ' later slot are ignored.
            For j = 0 To 500
                If Not IsNothing(xDetImpRet(j)) Then
                    For k = 0 To UBound(xDetImpRet(j), 2)
                        If xPrincipal Then
                            ' The first row seeds the grouped array. Later rows of the same type and
                            ' rate add their amount, e.g. amounts 10 and 6 give one entry of 16.
                            ReDim xRetencIID(4, 0)

                            xRetencIID(0, 0) = xDetImpRet(j)(0, k)
                            xRetencIID(1, 0) = xDetImpRet(j)(1, k)
                            xRetencIID(2, 0) = xDetImpRet(j)(2, k)
                            xRetencIID(3, 0) = xDetImpRet(j)(3, k)

                            xPrincipal = False
                        Else
                            ' A value of -1 means no grouped entry has this type and rate yet.
                            jImp = -1
                            For l = 0 To UBound(xRetencIID, 2)
                                ' Matching uses the type and the rate, so one type at two rates
                                ' gives two entries.
                                If xRetencIID(0, l) = xDetImpRet(j)(0, k) AndAlso xRetencIID(1, l) = xDetImpRet(j)(1, k) Then
                                    jImp = l
                                    Exit For
                                End If
                            Next
                            If jImp >= 0 Then
                                ' The cells are Object, so the sum is done by late binding on
                                ' whatever numeric values the rows hold.
                                xRetencIID(2, jImp) += xDetImpRet(j)(2, k)
                            Else
                                ' ReDim Preserve can only grow the last dimension, which is why
                                ' entries are stored as columns and not rows.
                                ReDim Preserve xRetencIID(4, UBound(xRetencIID, 2) + 1)
                                xRetencIID(0, UBound(xRetencIID, 2)) = xDetImpRet(j)(0, k)
                                xRetencIID(1, UBound(xRetencIID, 2)) = xDetImpRet(j)(1, k)
                                xRetencIID(2, UBound(xRetencIID, 2)) = xDetImpRet(j)(2, k)
                                xRetencIID(3, UBound(xRetencIID, 2)) = xDetImpRet(j)(3, k)
                            End If
                        End If
                    Next

                Else
                    Exit For

                End If
            Next

            If Not IsNothing(xRetencIID) Then
                Dim xAdd As Boolean = True
                ' The first pass resets the output arrays to one element, dropping any earlier
                ' contents, and each later pass grows them by one. Three grouped entries end as
                ' arrays of length 3, in the order the pairs first appeared.
                For j = 0 To UBound(xRetencIID, 2)
                    If xAdd Then
                        ReDim Retencion.tipo(0)
                        ReDim Retencion.tasa(0)
                        ReDim Retencion.importe(0)
                        xAdd = False
                    Else
                        ReDim Preserve Retencion.tipo(UBound(Retencion.tipo) + 1)
                        ReDim Preserve Retencion.tasa(UBound(Retencion.tasa) + 1)
                        ReDim Preserve Retencion.importe(UBound(Retencion.importe) + 1)
                    End If
                    Retencion.tipo(j) = xRetencIID(0, j)
                    ' The rate is divided by 100 and stored as text, so 16 becomes 0.16, formatted
                    ' with the current culture.
                    Retencion.tasa(j) = xRetencIID(1, j) / 100
                    Retencion.importe(j) = xRetencIID(2, j)
                Next
            End If
        End If

        ' The same grouping as the withholding block, applied to the transferred-tax slots and
        ' written to Traslado.
        If Not IsNothing(xDetImpTra(0)(0, 0)) Then
            Dim xPrincipal As Boolean = True
            For j = 0 To 500
                If Not IsNothing(xDetImpTra(j)) Then
                    For k = 0 To UBound(xDetImpTra(j), 2)
                        If xPrincipal Then
                            ReDim xTrasladI(4, 0)

                            xTrasladI(0, 0) = xDetImpTra(j)(0, k)
                            xTrasladI(1, 0) = xDetImpTra(j)(1, k)
                            xTrasladI(2, 0) = xDetImpTra(j)(2, k)
                            xTrasladI(3, 0) = xDetImpTra(j)(3, k)

                            xPrincipal = False
                        Else
                            jImp = -1
                            For l = 0 To UBound(xTrasladI, 2)
                                If xTrasladI(0, l) = xDetImpTra(j)(0, k) AndAlso xTrasladI(1, l) = xDetImpTra(j)(1, k) Then
                                    jImp = l
                                    Exit For
                                End If
                            Next
                            If jImp >= 0 Then
                                xTrasladI(2, jImp) += xDetImpTra(j)(2, k)
                            Else
                                ReDim Preserve xTrasladI(4, UBound(xTrasladI, 2) + 1)

                                xTrasladI(0, UBound(xTrasladI, 2)) = xDetImpTra(j)(0, k)
                                xTrasladI(1, UBound(xTrasladI, 2)) = xDetImpTra(j)(1, k)
                                xTrasladI(2, UBound(xTrasladI, 2)) = xDetImpTra(j)(2, k)
                                xTrasladI(3, UBound(xTrasladI, 2)) = xDetImpTra(j)(3, k)
                            End If
                        End If
                    Next
                Else
                    Exit For
                End If
            Next

            If Not IsNothing(xTrasladI) Then
                Dim xAdd As Boolean = True
                For j = 0 To UBound(xTrasladI, 2)
                    If xAdd Then
                        ReDim Traslado.tipo(0)
                        ReDim Traslado.tasa(0)
                        ReDim Traslado.importe(0)
                        xAdd = False
                    Else
                        ReDim Preserve Traslado.tipo(UBound(Traslado.tipo) + 1)
                        ReDim Preserve Traslado.tasa(UBound(Traslado.tasa) + 1)
                        ReDim Preserve Traslado.importe(UBound(Traslado.importe) + 1)
                    End If

                    Traslado.tipo(j) = xTrasladI(0, j)
                    Traslado.tasa(j) = xTrasladI(1, j) / 100
                    Traslado.importe(j) = xTrasladI(2, j)
                Next
            End If
        End If

        ' The total is stored as passed; it is not recomputed from the lines, discounts or taxes.
        Total.importe = xTotal
    End Function

End Module
