' Declares the child controls of a Windows Forms user control that works with client records: text
' boxes, labels, check boxes, group boxes, buttons, and a tab control with three tab pages. Each
' field is Friend WithEvents. This lets any part of this partial class attach handlers with
' Handles clauses, and lets code in the same assembly reach the controls directly. Every field
' starts as Nothing until it is assigned. Assigning a new object to a field moves its
' Handles-bound handlers from the old object to the new one.
Partial Public Class ucClientes
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declaring the tab pages as separate fields does not add them to this tab control. They
    ''' appear in it only once they are added to its TabPages collection.
    ''' </summary>
    Friend WithEvents TabClientes As System.Windows.Forms.TabControl
    Friend WithEvents TabDatosPersonales As System.Windows.Forms.TabPage
    Friend WithEvents txtRFC As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabAlertas As System.Windows.Forms.TabPage
    Friend WithEvents TabEstadoDeCuenta As System.Windows.Forms.TabPage
    Friend WithEvents txtNoExterior As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCalle As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoPostal As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtNoInterior As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtEMail2 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtEMail1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents gbPuntos As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtInvitadoPor As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkInvitado As System.Windows.Forms.CheckBox
    Friend WithEvents chkHost As System.Windows.Forms.CheckBox
    Friend WithEvents txtPuntos As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtClienteHost As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents chkRegistroCancelado As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' Handles clauses name this field directly, for example btnBuscar.Click. Renaming the field
    ''' breaks every such clause in the partial class.
    ''' </summary>
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents btnValidarRFC As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    ''' <summary>
    ''' The value is held as plain text, so the control does not enforce any date format.
    ''' </summary>
    Friend WithEvents txtFechaDeActualizacion As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtMovil As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A TextBox holds only a string, so any numeric use of this value requires parsing, and that
    ''' parse must handle empty or non-numeric text.
    ''' </summary>
    Friend WithEvents txtLimiteDeCredito As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
