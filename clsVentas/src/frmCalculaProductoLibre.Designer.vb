<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalculaProductoLibre
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalculaProductoLibre))
        Me.UcCalculaProductoLibre1 = New clsVentas.ucCalculaProductoLibre()
        Me.SuspendLayout()
        '
        'UcCalculaProductoLibre1
        '
        Me.UcCalculaProductoLibre1.AportacionExcenta = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.BaseDeDatos = ""
        Me.UcCalculaProductoLibre1.Cantidad = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.Descripcion = ""
        Me.UcCalculaProductoLibre1.Descuento = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.DetImpTra = Nothing
        Me.UcCalculaProductoLibre1.ImporteDescontado = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.ImpRetG = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.ImpRetPU = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.ImpTraG = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.ImpTraPU = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.Location = New System.Drawing.Point(0, 0)
        Me.UcCalculaProductoLibre1.Name = "UcCalculaProductoLibre1"
        Me.UcCalculaProductoLibre1.PrecioPorUnidad = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.PrecioPorUnidadSI = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.Producto = ""
        Me.UcCalculaProductoLibre1.Servidor = ""
        Me.UcCalculaProductoLibre1.Size = New System.Drawing.Size(813, 200)
        Me.UcCalculaProductoLibre1.TabIndex = 0
        Me.UcCalculaProductoLibre1.TotalGlobal = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.TotalGlobalSI = New Decimal(New Integer() {0, 0, 0, 0})
        Me.UcCalculaProductoLibre1.ValorEnPuntos = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'frmCalculaProductoLibre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 197)
        Me.ControlBox = False
        Me.Controls.Add(Me.UcCalculaProductoLibre1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalculaProductoLibre"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmCalculaProductoLibre"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcCalculaProductoLibre1 As clsVentas.ucCalculaProductoLibre
End Class
