' Motivo de la cancelación de facturas (ucCancelarFacturaGlobal.CancelarFacturas).
''' <summary>
''' Pide la clave del SAT del motivo de cancelación, el motivo en texto y, para la clave "01" (emitido con
''' errores con relación), la factura del cliente que sustituye a la cancelada. Devuelve txtSalir "A" al
''' aceptar; si la ventana se cierra queda "S".
''' </summary>
Public Class frmMotivo
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pCliente As Integer = 0
    Private pVentaOAbono As String = ""
    Private pClaveCancelacion As String = ""
    Private pUUIDRelacionados(,) As Object = Nothing
    Private ArrClaves() As String = Nothing
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales

    Public Property Motivo As String = ""

    Public WriteOnly Property Servidor As String
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property
    Public WriteOnly Property BaseDeDatos As String
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property
    Public WriteOnly Property Cliente As Integer
        Set(ByVal value As Integer)
            pCliente = value
        End Set
    End Property
    Public WriteOnly Property VentaOAbono As String
        Set(ByVal value As String)
            pVentaOAbono = value
        End Set
    End Property
    Public ReadOnly Property ClaveCancelacion As String
        Get
            Return pClaveCancelacion
        End Get
    End Property
    ''' <summary>
    ''' Como el de ucSeleccionDeImpresion: 4 x 1, renglón 0 Almacen, 1 Caja, 2 Operacion, 3 UUID de la
    ''' factura que sustituye. Nothing mientras no se elija.
    ''' </summary>
    Public ReadOnly Property UUIDRelacionados As Object
        Get
            Return pUUIDRelacionados
        End Get
    End Property

    ''' <summary>
    ''' Llena las claves del catálogo del SAT; Servidor y BaseDeDatos deben estar asignados.
    ''' </summary>
    Public Sub InicializarControl()
        Dim dsMotivos As DataSet = New evdeRia.clsConsCatSAT().DSConsultaMotivosDeCancelacion(pBaseDeDatos, pServidor)
        oProcGenerales.LlenarComboLlaveAlfabeticaDS(cboClaveCancelacion, ArrClaves, dsMotivos, "MdC", "MotivoCancelacion", "Descripcion")
        cboClaveCancelacion.SelectedIndex = -1
        txtSalir.Text = "S"
    End Sub

    Private Sub cboClaveCancelacion_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboClaveCancelacion.SelectedIndexChanged
        pClaveCancelacion = If(cboClaveCancelacion.SelectedIndex >= 0, ArrClaves(cboClaveCancelacion.SelectedIndex), "")
        ' Solo la clave 01 lleva la factura que sustituye.
        btnAgregarUUID.Enabled = (pClaveCancelacion = "01")
        If pClaveCancelacion <> "01" Then
            pUUIDRelacionados = Nothing
            txtUUIDSustitucion.Text = ""
        End If
        HabilitarAceptar()
    End Sub

    Private Sub btnAgregarUUID_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgregarUUID.Click
        Dim oUUIDEmisorCliente As New clsUUIDEmisorCliente.clsUUIDEmisorCliente
        With oUUIDEmisorCliente
            .Servidor = pServidor
            .BaseDeDatos = pBaseDeDatos
            .Receptor = pCliente
            .VentaOAbono = pVentaOAbono

            .SeleccionarUUIDs()
            If .Resultado AndAlso Not IsNothing(.ArrUUID) Then
                ' El SAT recibe un solo folio de sustitución: el primero marcado.
                For Cont As Integer = 0 To UBound(.ArrUUID)
                    If .ArrUUID(Cont) > "" Then
                        ReDim pUUIDRelacionados(3, 0)
                        pUUIDRelacionados(0, 0) = .ArrAlmacen(Cont)
                        pUUIDRelacionados(1, 0) = .ArrCaja(Cont)
                        pUUIDRelacionados(2, 0) = .ArrOperacion(Cont)
                        pUUIDRelacionados(3, 0) = .ArrUUID(Cont)
                        txtUUIDSustitucion.Text = .ArrUUID(Cont)
                        Exit For
                    End If
                Next
            End If
        End With
        HabilitarAceptar()
    End Sub

    Private Sub txtMotivo_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtMotivo.TextChanged
        lblContador.Text = "(" & Len(txtMotivo.Text.Trim) & "/150)"
        HabilitarAceptar()
    End Sub

    ''' <summary>
    ''' Aceptar pide la clave, el motivo en texto y, con la clave 01, la factura que sustituye.
    ''' </summary>
    Private Sub HabilitarAceptar()
        btnAceptar.Enabled = pClaveCancelacion > "" AndAlso Len(txtMotivo.Text.Trim) > 0 AndAlso
                             (pClaveCancelacion <> "01" OrElse Not IsNothing(pUUIDRelacionados))
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click
        txtSalir.Text = "A"
        Motivo = txtMotivo.Text.Trim
        ' Hide deja la forma sin desechar para que el llamador lea sus valores.
        Me.Hide()
    End Sub

    Private Sub frmMotivo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txtMotivo.Text = ""
        btnAgregarUUID.Enabled = (pClaveCancelacion = "01")
        btnAceptar.Enabled = False
    End Sub
End Class
