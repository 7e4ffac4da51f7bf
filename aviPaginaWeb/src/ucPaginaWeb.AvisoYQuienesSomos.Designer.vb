Partial Class ucPaginaWeb
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents btnAgregarDPR As Button
    Friend WithEvents dgvDPR As DataGridView
    Friend WithEvents txtDPR1 As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Panel6 As Panel
    Friend WithEvents txtARCO4 As TextBox
    Friend WithEvents txtARCO3 As TextBox
    Friend WithEvents txtARCO2 As TextBox
    Friend WithEvents btnBorrarARCO As Button
    Friend WithEvents btnEditarARCO As Button
    Friend WithEvents btnAgregarARCO As Button
    Friend WithEvents dgvARCO As DataGridView
    Friend WithEvents txtARCO1 As TextBox
    Friend WithEvents chbQSyO As CheckBox
    Friend WithEvents dgvDPRId As DataGridViewTextBoxColumn
    Friend WithEvents dgvDPRDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents dgvARCOId As DataGridViewTextBoxColumn
    Friend WithEvents dgvARCODescripcion As DataGridViewTextBoxColumn
    Friend WithEvents txtARCO5 As TextBox
    Friend WithEvents txtARCO7 As TextBox
    Friend WithEvents txtARCO6 As TextBox
    Friend WithEvents Panel7 As Panel
    Friend WithEvents txtADP7 As TextBox
    Friend WithEvents txtADP6 As TextBox
    Friend WithEvents txtADP5 As TextBox
    Friend WithEvents txtADP4 As TextBox
    Friend WithEvents txtADP3 As TextBox
    Friend WithEvents txtADP2 As TextBox
    Friend WithEvents txtADP1 As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Panel8 As Panel
    Friend WithEvents txtQuienesSomos7 As TextBox
    Friend WithEvents txtQuienesSomos6 As TextBox
    Friend WithEvents txtQuienesSomos5 As TextBox
    Friend WithEvents txtQuienesSomos4 As TextBox
    Friend WithEvents txtQuienesSomos3 As TextBox
End Class
