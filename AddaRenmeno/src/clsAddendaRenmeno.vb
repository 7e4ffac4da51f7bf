' Collects the inputs for a Renmeno addenda through write-only properties, hands them to the
' UcAddaRenmeno1 control on the shared dialog, and reports how the dialog ended. Properties must
' be set before CapturarInformacion, because that method copies them into the control at the
' moment it runs, then calls InicializarControl and shows the dialog modally. When the dialog
' returns, CodigoDeFin takes the control's end code unless that code is "CANCELADO".
' CapturarInformacion uses whatever form frmAM holds when it is called, and the constructor is
' what puts one there.
Imports evdeRia

Public Class clsAddendaRenmeno

    Private pNombreXML As String = ""
    Private pAlmacen As Integer = 0
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pSerie As String = ""
    Private pFolio As String = ""
    Private pTipoDeDocumento As String = ""
    Private pDetalle As Object(,) = Nothing
    ''' <summary>
    ''' Gives 501 slots, indices 0 to 500, the same range that ArmarAddenda scans; each slot holds a
    ''' two-dimensional array of tax fields by row, and the first empty slot ends the list.
    ''' </summary>
    Private pDetImpRet(500)(,) As Object
    Private pDetImpTra(500)(,) As Object
    ''' <summary>
    ''' Starts as "CANCELADO", so reading CodigoDeFin before any capture, or after only cancelled
    ''' ones, gives that value.
    ''' </summary>
    Private pCodigoDeFin As String = "CANCELADO"
    Private pSubTotal As Decimal = 0
    Private pTotal As Decimal = 0

    WriteOnly Property NombreXML() As String
        Set(ByVal Part As String)
            pNombreXML = Part
        End Set
    End Property
    WriteOnly Property Almacen() As Integer
        Set(ByVal Part As Integer)
            pAlmacen = Part
        End Set
    End Property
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
    WriteOnly Property Serie() As String
        Set(ByVal Part As String)
            pSerie = Part
        End Set
    End Property
    WriteOnly Property Folio() As String
        Set(ByVal Part As String)
            pFolio = Part
        End Set
    End Property
    WriteOnly Property TipoDeDocumento() As String
        Set(ByVal Part As String)
            pTipoDeDocumento = Part
        End Set
    End Property
    WriteOnly Property Detalle() As Object
        Set(ByVal Part As Object)
            pDetalle = Part
        End Set
    End Property
    ''' <summary>
    ''' Assigning replaces the 501-slot array made by the field initializer with whatever array is
    ''' passed in.
    ''' </summary>
    WriteOnly Property DetImpRet() As Object
        Set(ByVal Part As Object)
            pDetImpRet = Part
        End Set
    End Property
    WriteOnly Property DetImpTra() As Object
        Set(ByVal Part As Object)
            pDetImpTra = Part
        End Set
    End Property
    ReadOnly Property CodigoDeFin() As String
        Get
            CodigoDeFin = pCodigoDeFin
        End Get
    End Property
    WriteOnly Property SubTotal() As Decimal
        Set(ByVal Part As Decimal)
            pSubTotal = Part
        End Set
    End Property
    WriteOnly Property Total() As Decimal
        Set(ByVal Part As Decimal)
            pTotal = Part
        End Set
    End Property

    Sub New()
        MyBase.New()
        ' The dialog lives in the module-level frmAM, so each new instance disposes and replaces
        ' the form used by any earlier one.
        If frmAM IsNot Nothing Then frmAM.Dispose()
        frmAM = New frmAddaRenmeno
    End Sub

    Sub CapturarInformacion()
        Dim xBanderaAsignada As Integer = 0
        Dim xBanderaCopia As Integer = 0

        With frmAM
            With .UcAddaRenmeno1
                .NombreXML = pNombreXML
                .Almacen = pAlmacen
                .Servidor = pServidor
                .BaseDeDatos = pBaseDeDatos
                .aSerie = pSerie
                .aFolio = pFolio
                .aTipoDeDocumento = pTipoDeDocumento
                .aDetalle = pDetalle
                .aDetImpRet = pDetImpRet
                .aDetImpTra = pDetImpTra
                .aSubTotal = pSubTotal
                .aTotal = pTotal
                .InicializarControl()
            End With

            ' Blocks until the form hides itself, which it does when the control raises
            ' SalirDeAddenda.
            .ShowDialog()

            With frmAM.UcAddaRenmeno1
                ' A cancel leaves pCodigoDeFin untouched, so if an earlier capture on this
                ' instance was accepted, its code is kept.
                If .CodigoDeFin = "CANCELADO" Then
                    xBanderaAsignada = 0
                Else
                    pCodigoDeFin = .CodigoDeFin
                End If
            End With
        End With
    End Sub

End Class
