''' <summary>
''' Hands one price-list row of a product (ucListasDePrecios, "Editar") to frmCapturaLDP, which saves it.
''' ResultadoOK (mdlDefinicionesGlobales) is True afterwards when the row was saved.
''' </summary>
Public Class clsCapturaLDP

    ''' <summary>
    ''' These fields only buffer what the host sets through the write-only properties. Nothing
    ''' reaches the form until CapturarInformacion copies them, and any property left unset keeps
    ''' its default here: an empty string, 0, False or Unchecked.
    ''' </summary>
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pAlmacen As Integer = 0
    Private pNombreDeUsuario As String = ""
    Private pProducto As String = ""
    Private pTipoDeProceso As String = ""
    Private pListaDePrecios As Integer = 0
    Private pPrecioDeVenta As Decimal = 0
    Private pDescuento As Decimal = 0
    Private pGravaImpuestos As Boolean = False
    Private pImpuestosRetenidos As Decimal = 0
    Private pImpuestosTrasladados As Decimal = 0
    Private pAportacionExcenta As Decimal = 0
    Private pPrecioFinal As Decimal = 0
    Private pAsignarDescuento As Boolean = False
    ''' <summary>
    ''' This is a CheckState rather than a Boolean, so the host's value, Indeterminate included,
    ''' goes straight to the checkbox's CheckState.
    ''' </summary>
    Private pHastaAgotarExistencias As CheckState = CheckState.Unchecked
    ''' <summary>
    ''' Both dates default to the moment this object was created, so a host that sets no dates shows
    ''' that moment in both pickers.
    ''' </summary>
    Private pFechaDesde As Date = Now
    Private pFechaHasta As Date = Now

    WriteOnly Property Servidor() As String
        Set(ByVal Part As String)
            pServidor = Part
        End Set
    End Property
    WriteOnly Property BaseDeDatos() As String
        Set(ByVal Part As String)
            pBaseDeDatos = Part
        End Set
    End Property
    WriteOnly Property Almacen() As Integer
        Set(ByVal Part As Integer)
            pAlmacen = Part
        End Set
    End Property
    WriteOnly Property NombreDeUsuario() As String
        Set(ByVal Part As String)
            pNombreDeUsuario = Part
        End Set
    End Property
    WriteOnly Property Producto() As String
        Set(ByVal Part As String)
            pProducto = Part
        End Set
    End Property
    WriteOnly Property TipoDeProceso() As String
        Set(ByVal Part As String)
            pTipoDeProceso = Part
        End Set
    End Property
    WriteOnly Property ListaDePrecios() As Integer
        Set(ByVal Part As Integer)
            pListaDePrecios = Part
        End Set
    End Property
    WriteOnly Property PrecioDeVenta() As Decimal
        Set(ByVal Part As Decimal)
            pPrecioDeVenta = Part
        End Set
    End Property
    WriteOnly Property Descuento() As Decimal
        Set(ByVal Part As Decimal)
            pDescuento = Part
        End Set
    End Property
    WriteOnly Property GravaImpuestos() As Boolean
        Set(ByVal Part As Boolean)
            pGravaImpuestos = Part
        End Set
    End Property
    WriteOnly Property ImpuestosRetenidos() As Decimal
        Set(ByVal Part As Decimal)
            pImpuestosRetenidos = Part
        End Set
    End Property
    WriteOnly Property ImpuestosTrasladados() As Decimal
        Set(ByVal Part As Decimal)
            pImpuestosTrasladados = Part
        End Set
    End Property
    WriteOnly Property AportacionExcenta() As Decimal
        Set(ByVal Part As Decimal)
            pAportacionExcenta = Part
        End Set
    End Property
    WriteOnly Property PrecioFinal() As Decimal
        Set(ByVal Part As Decimal)
            pPrecioFinal = Part
        End Set
    End Property
    WriteOnly Property AsignarDescuento() As Boolean
        Set(ByVal Part As Boolean)
            pAsignarDescuento = Part
        End Set
    End Property
    WriteOnly Property HastaAgotarExistencias() As CheckState
        Set(ByVal Part As CheckState)
            pHastaAgotarExistencias = Part
        End Set
    End Property
    WriteOnly Property FechaDesde() As Date
        Set(ByVal Part As Date)
            pFechaDesde = Part
        End Set
    End Property
    WriteOnly Property FechaHasta() As Date
        Set(ByVal Part As Date)
            pFechaHasta = Part
        End Set
    End Property

    Sub New()
        MyBase.New()
        ' The module routines act on fCP, so each new instance points them at its own form.
        fCP = New frmCapturaLDP
    End Sub

    ''' <summary>
    ''' ResultadoOK is reset to False on every call. The value is therefore True only if this
    ''' capture was saved, and Salir or closing the window leaves it False even after an earlier
    ''' successful capture.
    ''' </summary>
    Sub CapturarInformacion()
        ' Aceptar in frmCapturaLDP reads these module-level connection values rather than this
        ' object's fields, so they are copied here before the form is shown.
        _Servidor = pServidor
        _BaseDeDatos = pBaseDeDatos
        ResultadoOK = False
        ' The controls are filled before ShowDialog. The form's Load event, which runs at the
        ' first ShowDialog of this new form, then decides which discount-validity fields are
        ' visible from these values.
        With fCP
            .txtProducto.Text = pProducto.Trim
            ' The integer becomes text implicitly, and Aceptar converts it back with CInt to find
            ' the price-list row.
            .txtListaDePrecios.Text = pListaDePrecios
            ' A value of 1234.5 shows as "1,234.50" and a 5% discount as "5.00". The form's
            ' Importe reads these texts back with IsNumeric and CDec.
            .txtPrecioDeVenta.Text = Format(pPrecioDeVenta, "###,###,##0.00")
            .txtDescuento.Text = Format(pDescuento, "##0.00")
            ' When this changes the box's state, the form's handler enables or disables the
            ' retained and transferred tax boxes and the IVA button to match.
            .chkGravaImpuestos.Checked = pGravaImpuestos
            .txtImpuestosRetenidos.Text = Format(pImpuestosRetenidos, "###,###,##0.00")
            .txtImpuestosTrasladados.Text = Format(pImpuestosTrasladados, "###,###,##0.00")
            .txtAportacionExcenta.Text = Format(pAportacionExcenta, "###,###,##0.00")
            ' Set after price, discount and exempt contribution, because each of those text
            ' changes makes the form recompute the final price. Setting it last shows the host's
            ' final price until the user edits one of those boxes.
            .txtPrecioFinal.Text = Format(pPrecioFinal, "###,###,##0.00")
            .chkAsignarDescuento.Checked = pAsignarDescuento
            .chkHastaAgotarExistencias.CheckState = pHastaAgotarExistencias
            ' DateTimePicker rejects a Value outside its MinDate and MaxDate with an exception, so
            ' out-of-range dates from the host would stop the form from opening.
            .dtpHAEDesde.Value = pFechaDesde
            .dtpHAEHasta.Value = pFechaHasta
            ' Modal; returns when the form hides itself (saved or Salir) or is closed.
            .ShowDialog()
        End With
    End Sub

End Class
