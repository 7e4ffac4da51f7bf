' Defines the shape of one Renmeno invoice addenda as nested structures with public fields and no
' behaviour; ArmarAddenda in mdlProcesosGenerales fills each part through its ByRef parameters.
' The header, currency, supplier, delivery, discount, subtotal and total parts hold single values.
' Detalle, Retencion and Traslado hold parallel arrays, in which one index describes one invoice
' line or one grouped tax.
Imports System.Data.SqlClient
Imports clsProcGenerales
Imports evdeRia
Imports clsImporteALetra
Public Class clsRenmeno

    Public Structure Renmeno
        ''' <summary>
        ''' Factura's own fields carry only the header; the structures nested inside it are separate
        ''' types rather than members, so each part is its own variable.
        ''' </summary>
        Public Structure Factura

            Public version As String
            Public tipoDocumento As String
            Public folio As String
            Public fecha As String

            Public ordenCompra As String
            Public referencia1 As String
            Public referencia2 As String


            Public Structure Descuentos
                Public tipo As String
                Public descripcion As String
                Public importe As Double
            End Structure

            Public Structure Detalles

                ''' <summary>
                ''' ArmarAddenda sizes all nine arrays from the same grid bound, so index i in every
                ''' array refers to the same invoice line.
                ''' </summary>
                Public Structure Detalle

                    Public noLineaArticulo() As String
                    Public codigoArticulo() As String
                    Public descripcion() As String
                    Public unidad() As String
                    Public cantidad() As Double
                    Public precioSinIVA() As Double
                    Public precioConIVA() As Double
                    Public importeSinIVA() As Double
                    Public importeConIVA() As Double
                End Structure

            End Structure

            Public Structure Entrega
                Public plantaEntrega As String

                Public calle As String
                Public noExterior As String
                Public noInterior As String
                Public codigoPostal As String

            End Structure

            Public Structure Moneda
                Public tipoMoneda As String
                ''' <summary>
                ''' Held as text; ArmarAddenda assigns a Decimal here, which is converted using the
                ''' current culture's number format.
                ''' </summary>
                Public tipoCambio As String
                Public importeConLetra As String

            End Structure

            Public Structure Proveedor
                Public codigo As String
            End Structure

            Public Structure Retenciones
                ''' <summary>
                ''' The three arrays always have the same length, one element per distinct type and
                ''' rate pair; tasa is already divided by 100, so 16 arrives as 0.16.
                ''' </summary>
                Public Structure Retencion
                    Public tipo() As String
                    Public tasa() As String
                    Public importe() As Double
                End Structure
            End Structure

            Public Structure Subtotal
                Public importe As Double
            End Structure

            Public Structure Total
                Public importe As Double
            End Structure

            Public Structure Traslados
                ''' <summary>
                ''' Built the same way as Retencion, from the transferred-tax rows.
                ''' </summary>
                Public Structure Traslado
                    Public tipo() As String
                    Public tasa() As String
                    Public importe() As Double
                End Structure
            End Structure

        End Structure

    End Structure
End Class
