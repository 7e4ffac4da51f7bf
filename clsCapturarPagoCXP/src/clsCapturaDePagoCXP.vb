''' <summary>
''' Hands a scheduled supplier payment to the capture dialog (ucCapturaDePagoCXP, which saves it)
''' and reports what was paid. CodigoDeFin is "NORMAL" after a saved payment, else "CANCELADO"
''' with ImporteMN at 0.
''' </summary>
Public Class clsCapturaDePagoCXP

    ''' <summary>
    ''' Created once in New, then filled and shown by CapturarInformacion, and disposed by
    ''' Finalizar. The result properties are copies taken from its controls, so they stay readable
    ''' after Finalizar.
    ''' </summary>
    Private frmCPCXP As frmCapturaDePagoCXP
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pTipoDeProceso As String = ""
    Private pProveedor As Integer = 0
    Private pCuenta As Integer = 0
    Private pNumeroDePago As Integer = 0
    Private pNombreDeUsuario As String = ""
    Private pImporteDePago As Decimal = 0

    ''' <summary>
    ''' Stays "CANCELADO" until CapturarInformacion copies the form's code, so reading it before the
    ''' dialog runs also reports a cancel.
    ''' </summary>
    Private pCodigoDeFin As String = "CANCELADO"
    ''' <summary>
    ''' Set only when the payment was saved and the amount text is numeric; otherwise it keeps 0.
    ''' </summary>
    Private pImporteMN As Decimal = 0
    Private pMetodoDePago As Object = Nothing
    Private pBanco As Object = Nothing
    Private pNumeroDeOperacion As Object = Nothing
    Private pFechaDePago As String = ""
    Private pObservaciones As Object = Nothing

    ''' <summary>
    ''' The write-only inputs are only stored here and reach the control only in
    ''' CapturarInformacion, so all of them must be set before that call.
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
    WriteOnly Property TipoDeProceso() As String
        Set(ByVal Part As String)
            pTipoDeProceso = Part
        End Set
    End Property
    WriteOnly Property Proveedor() As Integer
        Set(ByVal Part As Integer)
            pProveedor = Part
        End Set
    End Property
    WriteOnly Property Cuenta() As Integer
        Set(ByVal Part As Integer)
            pCuenta = Part
        End Set
    End Property
    WriteOnly Property NumeroDePago() As Integer
        Set(ByVal Part As Integer)
            pNumeroDePago = Part
        End Set
    End Property
    WriteOnly Property NombreDeUsuario() As String
        Set(ByVal Part As String)
            pNombreDeUsuario = Part
        End Set
    End Property
    WriteOnly Property ImporteDePago() As Decimal
        Set(ByVal Part As Decimal)
            pImporteDePago = Part
        End Set
    End Property
    ReadOnly Property CodigoDeFin() As String
        Get
            CodigoDeFin = pCodigoDeFin
        End Get
    End Property
    ReadOnly Property ImporteMN() As Decimal
        Get
            ImporteMN = pImporteMN
        End Get
    End Property
    ReadOnly Property MetodoDePago() As Object
        Get
            MetodoDePago = pMetodoDePago
        End Get
    End Property
    ReadOnly Property Banco() As Object
        Get
            Banco = pBanco
        End Get
    End Property
    ReadOnly Property NumeroDeOperacion() As Object
        Get
            NumeroDeOperacion = pNumeroDeOperacion
        End Get
    End Property
    ReadOnly Property FechaDePago() As String
        Get
            FechaDePago = pFechaDePago
        End Get
    End Property
    ReadOnly Property Observaciones() As Object
        Get
            Observaciones = pObservaciones
        End Get
    End Property

    ''' <summary>
    ''' The form is built here and not per capture, so only Finalizar releases it.
    ''' </summary>
    Sub New()
        MyBase.New()
        frmCPCXP = New frmCapturaDePagoCXP
    End Sub

    Sub CapturarInformacion()
        With frmCPCXP.UcCapturaDePagoCXP1
            ' Servidor and BaseDeDatos go first (TipoDeProceso "P" reads the catalogues at once), and
            ' InicializarControl last, so the amount it shows is not cleared again.
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .Proveedor = pProveedor
            .Cuenta = pCuenta
            .Pago = pNumeroDePago
            .NombreDeUsuario = pNombreDeUsuario
            .Importe = pImporteDePago
            .TipoDeProceso = pTipoDeProceso
            .InicializarControl()

            ' Modal; returns when the form hides itself after the save, or is closed.
            frmCPCXP.ShowDialog()

            ' The form's code is the only signal of success. The control's fields are read only
            ' under NORMAL, so a cancel leaves the Object results as Nothing and FechaDePago
            ' empty.
            pCodigoDeFin = frmCPCXP.CodigoDeFin
            If pCodigoDeFin = "NORMAL" Then
                ' The text is converted implicitly to Decimal. A non-numeric amount leaves
                ' ImporteMN at 0 even though CodigoDeFin is NORMAL.
                If IsNumeric(.txtImporteDePago.Text) Then pImporteMN = .txtImporteDePago.Text
                pMetodoDePago = .cmbFormaDePago.Text
                pBanco = .cmbBanco.Text
                pNumeroDeOperacion = .txtNumeroDeOperacion.Text
                ' The picker value becomes text, so day 5 of month 3 reads yyyy-03-05, whatever
                ' the time part holds.
                pFechaDePago = Format(.dtpFechaDeOperacion.Value, "yyyy-MM-dd")
                pObservaciones = .txtObservaciones.Text
            End If
        End With
    End Sub

    ''' <summary>
    ''' After this the form is disposed, so CapturarInformacion cannot be called again on the same
    ''' instance. The results already copied stay readable.
    ''' </summary>
    Sub Finalizar()
        frmCPCXP.Dispose()
    End Sub

End Class
