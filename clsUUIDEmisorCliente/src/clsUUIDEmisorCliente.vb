''' <summary>
''' Hands the receiver to the UUID picker dialog and reports through Resultado whether the user
''' accepted a selection; the chosen keys and UUIDs come back in the Arr* properties.
''' </summary>
Public Class clsUUIDEmisorCliente

    Private frmUUIDs As frmUUIDEmisorCliente
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pReceptor As Integer = 0
    ''' <summary>
    ''' aviFacturarVenta relates sales invoices and sets no VentaOAbono, so a sale ("V") is the default.
    ''' </summary>
    Private pVentaOAbono As String = "V"
    Private pResultado As Boolean = False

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
    WriteOnly Property Receptor() As Integer
        Set(ByVal Part As Integer)
            pReceptor = Part
        End Set
    End Property
    WriteOnly Property VentaOAbono() As String
        Set(ByVal Part As String)
            pVentaOAbono = Part
        End Set
    End Property
    ReadOnly Property Resultado() As Boolean
        Get
            Resultado = pResultado
        End Get
    End Property
    ReadOnly Property ArrAlmacen() As Object
        Get
            ArrAlmacen = frmUUIDs.ArrAlmacen
        End Get
    End Property
    ReadOnly Property ArrCaja() As Object
        Get
            ArrCaja = frmUUIDs.ArrCaja
        End Get
    End Property
    ReadOnly Property ArrOperacion() As Object
        Get
            ArrOperacion = frmUUIDs.ArrOperacion
        End Get
    End Property
    ReadOnly Property ArrUUID() As Object
        Get
            ArrUUID = frmUUIDs.ArrUUID
        End Get
    End Property

    Sub New()
        MyBase.New()
        frmUUIDs = New frmUUIDEmisorCliente
    End Sub

    Sub SeleccionarUUIDs()
        With frmUUIDs
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .Receptor = pReceptor
            .VentaOAbono = pVentaOAbono
            ' Modal; returns when the form is hidden (Aceptar) or closed. txtSalir holds "A" only
            ' after Aceptar.
            .ShowDialog()
            pResultado = (.txtSalir.Text = "A")
        End With
    End Sub

End Class
