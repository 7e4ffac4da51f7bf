''' <summary>
''' Lets the user pick one of three options through buttons. Each click stores a code in pRespuesta
''' and then raises SalirDeSeleccionDeImpresion, so the host reads the choice through Respuesta.
''' </summary>
Public Class ucSeleccionDeCotizacion
    Private pRespuesta As Integer = 0 '....se espera 1=TICKET, 2=HOJA, 3=TRASLADO.... la recuperación del dato se logra con la propiedad Respuesta.
    Private Cargando As Boolean = True
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales

    Public Event SalirDeSeleccionDeImpresion()

    Private Sub btnTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTicket.Click
        ' The code is set before the event is raised, so handlers that read Respuesta during the
        ' event already see it.
        pRespuesta = 1
        RaiseEvent SalirDeSeleccionDeImpresion()
    End Sub

    Private Sub btnHoja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHoja.Click
        pRespuesta = 2
        RaiseEvent SalirDeSeleccionDeImpresion()
    End Sub

    Private Sub btnTraslado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTraslado.Click
        pRespuesta = 3
        RaiseEvent SalirDeSeleccionDeImpresion()
    End Sub

#Region "Funciones para enviar informacion fuera de la clase ucSeleccionDeCotizacion"
    Public ReadOnly Property Respuesta() As Integer
        Get
            ' Returns 0 until a button is clicked, and the last choice after that.
            Return pRespuesta
        End Get
    End Property
#End Region

End Class
