''' <summary>
''' Hands a sale or a credit instalment to the payment dialog (ucCapturaDePago in frmCapturaDePago)
''' and reports what was paid. The control saves nothing: the caller records the payment from these
''' values. CodigoDeFin is "NORMAL", "CREDITO" or "GNDC" after Registrar; a window closed without registering
''' leaves TotalDelPago at 0 and CodigoDeFin at "CANCELADO", or "ERROR" after a refused Registrar.
''' </summary>
Public Class clsCapturaDePago

    ''' <summary>
    ''' These fields only buffer what the host sets through the write-only properties. Nothing
    ''' reaches the payment control until CapturarInformacion copies them, so a property set after
    ''' that call does not affect the capture already shown.
    ''' </summary>
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pTipoDeDocumento As String = ""
    Private pCliente As Integer = 0
    Private pEmpresa As Integer = 0
    Private pAlmacen As Integer = 0
    Private pCaja As Integer = 0
    Private pOperacion As Long = 0
    Private pSecuencia As Integer = 0
    ''' <summary>
    ''' Both totals default to 0 and are forwarded only after the control is initialised. A host
    ''' that never sets them sends the control a total of 0.
    ''' </summary>
    Private pTotalEnPuntos As Decimal = 0
    Private pTotalAPagar As Decimal = 0
    Private pNombreDeUsuario As String = ""
    Private pManejaSistemaDePuntos As Boolean = False
    ''' <summary>
    ''' Unlike the other fields, ImprimirTicket has a non-empty default of "T", which the control
    ''' receives whenever the host does not set it.
    ''' </summary>
    Private pImprimirTicket As String = "T"

    ''' <summary>
    ''' Each write-only property only stores its value and validates none, so empty strings or zero
    ''' identifiers reach the control exactly as given.
    ''' </summary>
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
    WriteOnly Property TipoDeDocumento() As String
        Set(ByVal Part As String)
            pTipoDeDocumento = Part
        End Set
    End Property
    WriteOnly Property Cliente() As Integer
        Set(ByVal Part As Integer)
            pCliente = Part
        End Set
    End Property
    WriteOnly Property Empresa() As Integer
        Set(ByVal Part As Integer)
            pEmpresa = Part
        End Set
    End Property
    WriteOnly Property Almacen() As Integer
        Set(ByVal Part As Integer)
            pAlmacen = Part
        End Set
    End Property
    WriteOnly Property Caja() As Integer
        Set(ByVal Part As Integer)
            pCaja = Part
        End Set
    End Property
    WriteOnly Property Operacion() As Long
        Set(ByVal Part As Long)
            pOperacion = Part
        End Set
    End Property
    WriteOnly Property Secuencia() As Integer
        Set(ByVal Part As Integer)
            pSecuencia = Part
        End Set
    End Property
    WriteOnly Property TotalEnPuntos() As Decimal
        Set(ByVal Part As Decimal)
            pTotalEnPuntos = Part
        End Set
    End Property
    WriteOnly Property TotalAPagar() As Decimal
        Set(ByVal Part As Decimal)
            pTotalAPagar = Part
        End Set
    End Property
    WriteOnly Property NombreDeUsuario() As String
        Set(ByVal Part As String)
            pNombreDeUsuario = Part
        End Set
    End Property
    WriteOnly Property ManejaSistemaDePuntos() As Boolean
        Set(ByVal Part As Boolean)
            pManejaSistemaDePuntos = Part
        End Set
    End Property
    WriteOnly Property ImprimirTicket() As String
        Set(ByVal Part As String)
            pImprimirTicket = Part
        End Set
    End Property

    ' Lo capturado: se lee del control del diálogo, que conserva los valores al ocultarse.
    Private ReadOnly Property Captura() As ucCapturaDePago
        Get
            ' Captura is resolved through the module-level frmCapPag on every read, so all the
            ' result properties below reflect the dialog of the most recently constructed
            ' clsCapturaDePago. Read the results before creating another instance.
            Captura = frmCapPag.UcCapturaDePago1
        End Get
    End Property
    ReadOnly Property CodigoDeFin() As String
        Get
            ' Check this first after CapturarInformacion returns, to tell a registered payment
            ' from CANCELADO or ERROR before using any of the other results.
            CodigoDeFin = Captura.CodigoDeFin
        End Get
    End Property
    ReadOnly Property TotalDelPago() As Decimal
        Get
            TotalDelPago = Captura.TotalDelPago
        End Get
    End Property
    ReadOnly Property FechaDePago() As String
        Get
            FechaDePago = Captura.FechaDePago
        End Get
    End Property
    ReadOnly Property HoraDePago() As String
        Get
            HoraDePago = Captura.HoraDePago
        End Get
    End Property
    ''' <summary>
    ''' Declared as Object, so the control's value passes through with no conversion and callers
    ''' must convert it themselves. APartirDe below works the same way.
    ''' </summary>
    ReadOnly Property MetodoDePago() As Object
        Get
            MetodoDePago = Captura.MetodoDePago
        End Get
    End Property
    ReadOnly Property ImporteMN() As Decimal
        Get
            ImporteMN = Captura.ImporteMN
        End Get
    End Property
    ReadOnly Property ImporteEnVales() As Decimal
        Get
            ImporteEnVales = Captura.ImporteEnVales
        End Get
    End Property
    ReadOnly Property ValorAceptado() As Decimal
        Get
            ValorAceptado = Captura.ValorAceptado
        End Get
    End Property
    ReadOnly Property ComisionPorVales() As Decimal
        Get
            ComisionPorVales = Captura.ComisionPorVales
        End Get
    End Property
    ReadOnly Property TotalME() As Decimal
        Get
            TotalME = Captura.TotalME
        End Get
    End Property
    ''' <summary>
    ''' MonedaExtranjera, Documentos and Pagos are two-dimensional Object arrays. Their row and
    ''' column layout is set by ucCapturaDePago, not by this class.
    ''' </summary>
    ReadOnly Property MonedaExtranjera() As Object(,)
        Get
            MonedaExtranjera = Captura.MonedaExtranjera
        End Get
    End Property
    ReadOnly Property AcumuladoDeNDC() As Decimal
        Get
            AcumuladoDeNDC = Captura.AcumuladoDeNDC
        End Get
    End Property
    ReadOnly Property SumaDeNDC() As Decimal
        Get
            SumaDeNDC = Captura.SumaDeNDC
        End Get
    End Property
    ReadOnly Property SumaDeDocumentos() As Decimal
        Get
            SumaDeDocumentos = Captura.SumaDeDocumentos
        End Get
    End Property
    ReadOnly Property Documentos() As Object(,)
        Get
            Documentos = Captura.Documentos
        End Get
    End Property
    ''' <summary>
    ''' PagoInicial, CantidadDeAbonos, SaldoACredito, PeriodoDeTiempo and APartirDe are read from
    ''' the control with no check of CodigoDeFin. After a cancelled or refused capture they hold
    ''' whatever the control left in them.
    ''' </summary>
    ReadOnly Property PagoInicial() As Decimal
        Get
            PagoInicial = Captura.PagoInicial
        End Get
    End Property
    ReadOnly Property CantidadDeAbonos() As Integer
        Get
            CantidadDeAbonos = Captura.CantidadDeAbonos
        End Get
    End Property
    ReadOnly Property SaldoACredito() As Decimal
        Get
            SaldoACredito = Captura.SaldoACredito
        End Get
    End Property
    ReadOnly Property PeriodoDeTiempo() As Integer
        Get
            PeriodoDeTiempo = Captura.PeriodoDeTiempo
        End Get
    End Property
    ReadOnly Property APartirDe() As Object
        Get
            APartirDe = Captura.APartirDe
        End Get
    End Property
    ReadOnly Property Observaciones() As String
        Get
            Observaciones = Captura.Observaciones
        End Get
    End Property
    ReadOnly Property Pagos() As Object(,)
        Get
            Pagos = Captura.Pagos
        End Get
    End Property
    ''' <summary>
    ''' The point results come from the control for any capture. ManejaSistemaDePuntos is forwarded
    ''' to the control and does not filter them here.
    ''' </summary>
    ReadOnly Property PuntosAcumulados() As Decimal
        Get
            PuntosAcumulados = Captura.PuntosAcumulados
        End Get
    End Property
    ReadOnly Property PuntosRequeridos() As Decimal
        Get
            PuntosRequeridos = Captura.PuntosRequeridos
        End Get
    End Property
    ReadOnly Property SaldoEnPuntos() As Decimal
        Get
            SaldoEnPuntos = Captura.SaldoEnPuntos
        End Get
    End Property
    ReadOnly Property Cambio() As Decimal
        Get
            Cambio = Captura.Cambio
        End Get
    End Property

    Sub New()
        MyBase.New()
        ' The dialog lives in the module-level frmCapPag, so each new instance replaces the form
        ' used by any earlier one.
        frmCapPag = New frmCapturaDePago
    End Sub

    ''' <summary>
    ''' Each call writes every buffered field into the same control and reinitialises it through
    ''' InicializarElFormulario. A second call on one instance therefore starts a new capture with
    ''' the current field values, so read the previous results first.
    ''' </summary>
    Sub CapturarInformacion()
        With frmCapPag.UcCapturaDePago1
            ' The catalogues are read with Servidor and BaseDeDatos, and the customer decides
            ' whether credit is allowed, so these go before InicializarElFormulario; the totals go
            ' after it, because it clears their boxes.
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .TipoDeDocumento = pTipoDeDocumento
            .Cliente = pCliente
            .Empresa = pEmpresa
            .Almacen = pAlmacen
            .Caja = pCaja
            .Operacion = pOperacion
            .Secuencia = pSecuencia
            .NombreDeUsuario = pNombreDeUsuario
            .ManejaSistemaDePuntos = pManejaSistemaDePuntos
            .ImprimirTicket = pImprimirTicket
            .InicializarElFormulario()
            .TotalAPagar = pTotalAPagar
            .TotalEnPuntos = pTotalEnPuntos
        End With

        ' Modal; returns when the form hides itself after Registrar, or is closed.
        frmCapPag.ShowDialog()
    End Sub

End Class
