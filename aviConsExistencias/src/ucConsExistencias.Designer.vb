<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucConsExistencias
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtProducto = New System.Windows.Forms.TextBox()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.txtExistencia = New System.Windows.Forms.TextBox()
        Me.txtStockMinimo = New System.Windows.Forms.TextBox()
        Me.txtStockMaximo = New System.Windows.Forms.TextBox()
        Me.txtAnaquel = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        Dim y As Integer = 15
        For Each Campo In {("Producto", txtProducto), ("Descripcion", txtDescripcion), ("Existencia", txtExistencia),
                           ("Stock minimo", txtStockMinimo), ("Stock maximo", txtStockMaximo), ("Anaquel", txtAnaquel)}
            Me.Controls.Add(New System.Windows.Forms.Label With {.Text = Campo.Item1, .AutoSize = True, .Location = New System.Drawing.Point(15, y + 3)})
            Campo.Item2.Location = New System.Drawing.Point(130, y)
            Campo.Item2.Size = New System.Drawing.Size(If(Campo.Item2 Is txtDescripcion, 660, 160), 20)
            Campo.Item2.ReadOnly = Campo.Item2 IsNot txtProducto
            Campo.Item2.TabStop = Campo.Item2 Is txtProducto
            Me.Controls.Add(Campo.Item2)
            y += 32
        Next
        Me.txtProducto.Name = "txtProducto"
        Me.txtProducto.MaxLength = 50
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtExistencia.Name = "txtExistencia"
        Me.txtStockMinimo.Name = "txtStockMinimo"
        Me.txtStockMaximo.Name = "txtStockMaximo"
        Me.txtAnaquel.Name = "txtAnaquel"
        Me.Name = "ucConsExistencias"
        Me.Size = New System.Drawing.Size(830, 569)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtProducto As System.Windows.Forms.TextBox
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents txtExistencia As System.Windows.Forms.TextBox
    Friend WithEvents txtStockMinimo As System.Windows.Forms.TextBox
    Friend WithEvents txtStockMaximo As System.Windows.Forms.TextBox
    Friend WithEvents txtAnaquel As System.Windows.Forms.TextBox
End Class
