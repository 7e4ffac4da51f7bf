''' <summary>
''' Ventana de avance que muestran los generadores de CFDI mientras trabajan. Cada paso tiene dos
''' banderas: la primera (TimbresDisponibles, RecopilandoInformacion, ...) lo marca como en proceso y la
''' segunda (TDisponibles, RInformacion, ...) como terminado. Disponibles muestra los timbres restantes.
''' </summary>
Public Class frmAvance

    ''' <summary>
    ''' Both prefixes are two characters: a marker and a space. Marcar compares against EnProceso to
    ''' decide the font style.
    ''' </summary>
    Private Const EnProceso As String = "► "
    Private Const Terminado As String = "✔ "

    ''' <summary>
    ''' The text is always rebuilt from the label's Tag, so each step label must hold its caption in
    ''' Tag. For example, Tag "Generando XML" shows "► Generando XML" in bold while running and "✔
    ''' Generando XML" in regular style when done.
    ''' </summary>
    Private Sub Marcar(ByVal Paso As Label, ByVal Prefijo As String)
        Paso.Text = Prefijo & CStr(Paso.Tag)
        Paso.Enabled = True
        ' A new Font is built from the label's current font each time, so only the style changes
        ' between the two states.
        Paso.Font = New Font(Paso.Font, If(Prefijo = EnProceso, FontStyle.Bold, FontStyle.Regular))
    End Sub

    ''' <summary>
    ''' Each step label starts as its Tag caption padded with four spaces instead of a prefix.
    ''' </summary>
    Private Sub frmAvance_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only direct children of the form are scanned. Labels inside a container control, and
        ' labels with no Tag, keep their designer text.
        For Each Paso As Control In Me.Controls
            If TypeOf Paso Is Label AndAlso Paso.Tag IsNot Nothing Then Paso.Text = "    " & CStr(Paso.Tag)
        Next
    End Sub

    ''' <summary>
    ''' The count is shown exactly as given, with no check for negative values.
    ''' </summary>
    Public WriteOnly Property Disponibles As Integer
        Set(value As Integer)
            lblDisponibles.Text = "Timbres disponibles: " & value.ToString
        End Set
    End Property

    Public WriteOnly Property TimbresDisponibles As Boolean
        Set(value As Boolean)
            ' Setting False does nothing. A step can move forward through its states but can never
            ' be cleared.
            If value Then Marcar(lblTimbresDisponibles, EnProceso)
        End Set
    End Property

    Public WriteOnly Property TDisponibles As Boolean
        Set(value As Boolean)
            ' The done marker replaces the running marker because both states rebuild the text
            ' from Tag.
            If value Then Marcar(lblTimbresDisponibles, Terminado)
        End Set
    End Property

    Public WriteOnly Property RecopilandoInformacion As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblRecopilandoInformacion, EnProceso)
        End Set
    End Property

    Public WriteOnly Property RInformacion As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblRecopilandoInformacion, Terminado)
        End Set
    End Property

    Public WriteOnly Property ArmandoFactura As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblArmandoFactura, EnProceso)
        End Set
    End Property

    Public WriteOnly Property AFactura As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblArmandoFactura, Terminado)
        End Set
    End Property

    Public WriteOnly Property GenerandoXML As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblGenerandoXML, EnProceso)
        End Set
    End Property

    Public WriteOnly Property GXML As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblGenerandoXML, Terminado)
        End Set
    End Property

    Public WriteOnly Property SellandoFactura As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblSellandoFactura, EnProceso)
        End Set
    End Property

    Public WriteOnly Property SFactura As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblSellandoFactura, Terminado)
        End Set
    End Property

    Public WriteOnly Property TimbrandoFactura As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblTimbrandoFactura, EnProceso)
        End Set
    End Property

    Public WriteOnly Property TFactura As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblTimbrandoFactura, Terminado)
        End Set
    End Property

    Public WriteOnly Property GrabandoInformacion As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblGrabandoInformacion, EnProceso)
        End Set
    End Property

    Public WriteOnly Property GInformacion As Boolean
        Set(value As Boolean)
            If value Then Marcar(lblGrabandoInformacion, Terminado)
        End Set
    End Property

    Public WriteOnly Property GenerandoImpresion As Boolean
        Set(value As Boolean)
            If value Then
                Marcar(lblGenerandoImpresion, EnProceso)
                ' This is the only step that forces the form to repaint at once. The other steps
                ' change their labels and wait for normal painting.
                Me.Refresh()
            End If
        End Set
    End Property

End Class
