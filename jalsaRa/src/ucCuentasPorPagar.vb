' Partial, designer-side half of an accounts-payable user control: it declares the grid columns,
' text boxes, labels and print button that the form designer creates. It also holds zero-based
' index constants for five column layouts, each ending in a *_Columnas constant that equals that
' layout's count. The three invoice layouts marked by-pay, paid and over-paid share one 11-column
' shape. The cancelled layout adds a second action column, and the payments layout has nine
' positions.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucCuentasPorPagar
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These seven column fields are declared in the same order as fp_Factura through fp_Cancelar,
    ''' indexes 4 to 10.
    ''' </summary>
    Friend WithEvents FPFactura As DataGridViewTextBoxColumn
    Friend WithEvents FPFechaF As DataGridViewTextBoxColumn
    Friend WithEvents FPTotalAPagar As DataGridViewTextBoxColumn
    Friend WithEvents FPAnticipo As DataGridViewTextBoxColumn
    Friend WithEvents FPTotalPagado As DataGridViewTextBoxColumn
    Friend WithEvents FPSaldo As DataGridViewTextBoxColumn
    Friend WithEvents FPCancelar As DataGridViewButtonColumn
    ''' <summary>
    ''' These eleven fields follow the fsp_ order from fsp_Cuenta (0) to fsp_Cancelar (10), and both
    ''' ends are button columns rather than text columns.
    ''' </summary>
    Friend WithEvents FSPCuenta As DataGridViewButtonColumn
    Friend WithEvents FSPFecha As DataGridViewTextBoxColumn
    Friend WithEvents FSPNota As DataGridViewTextBoxColumn
    Friend WithEvents FSPSerie As DataGridViewTextBoxColumn
    Friend WithEvents FSPFactura As DataGridViewTextBoxColumn
    Friend WithEvents FSPFechaF As DataGridViewTextBoxColumn
    Friend WithEvents FSPTotalAPagar As DataGridViewTextBoxColumn
    Friend WithEvents FSPAnticipo As DataGridViewTextBoxColumn
    Friend WithEvents FSPTotalPagado As DataGridViewTextBoxColumn
    Friend WithEvents FSPSaldo As DataGridViewTextBoxColumn
    Friend WithEvents FSPCancelar As DataGridViewButtonColumn
    ''' <summary>
    ''' The four text boxes and the four labels below each cover the same four amounts: to pay,
    ''' advance, paid and balance.
    ''' </summary>
    Friend WithEvents txtFCSaldo As TextBox
    Friend WithEvents txtFCPagado As TextBox
    Friend WithEvents txtFCAPagar As TextBox
    Friend WithEvents txtFCAnticipo As TextBox
    ''' <summary>
    ''' The statement grid's nine columns (edcId through edcProductos) have no index constants in
    ''' this class, so their positions come only from designer order.
    ''' </summary>
    Friend WithEvents dgvEstadoDeCuenta As DataGridView
    Friend WithEvents edcId As DataGridViewTextBoxColumn
    Friend WithEvents edcCuenta As DataGridViewTextBoxColumn
    Friend WithEvents edcPagos As DataGridViewTextBoxColumn
    Friend WithEvents edcPago As DataGridViewTextBoxColumn
    Friend WithEvents edcAbono As DataGridViewTextBoxColumn
    Friend WithEvents edcFecha As DataGridViewTextBoxColumn
    Friend WithEvents edcUsuario As DataGridViewTextBoxColumn
    Friend WithEvents edcColorOriginal As DataGridViewTextBoxColumn
    Friend WithEvents edcProductos As DataGridViewButtonColumn
    Friend WithEvents btnImprimir As Button
    Friend WithEvents lblSaldo As Label
    Friend WithEvents lblPagado As Label
    Friend WithEvents lblAnticipo As Label
    Friend WithEvents lblAPagar As Label
    ''' <summary>
    ''' These twelve fields match fc_Cuenta (0) through fc_Borrar (11), and three of them are button
    ''' columns: Cuenta, Reactivar and Borrar.
    ''' </summary>
    Friend WithEvents FCCuenta As DataGridViewButtonColumn
    Friend WithEvents FCFecha As DataGridViewTextBoxColumn
    Friend WithEvents FCNota As DataGridViewTextBoxColumn
    Friend WithEvents FCSerie As DataGridViewTextBoxColumn
    Friend WithEvents FCFactura As DataGridViewTextBoxColumn
    Friend WithEvents FCFechaFactura As DataGridViewTextBoxColumn
    Friend WithEvents FCTotalAPagar As DataGridViewTextBoxColumn
    Friend WithEvents FCAnticipo As DataGridViewTextBoxColumn
    Friend WithEvents FCTotalPagado As DataGridViewTextBoxColumn
    Friend WithEvents FCSaldo As DataGridViewTextBoxColumn
    Friend WithEvents FCReactivar As DataGridViewButtonColumn
    Friend WithEvents FCBorrar As DataGridViewButtonColumn

    'Variables para conexión

    'Variable personales

    'Columnas de DataGridView
    'Facturas por Pagar
    Const fpp_Cuenta = 0
    ''' <summary>
    ''' Positions count up from zero and the closing fpp_Columnas is one past the last index, for
    ''' example fpp_Cancelar = 10 gives fpp_Columnas = 11. A column added after Cancelar would take
    ''' index 11 and raise the count to 12.
    ''' </summary>
    Const fpp_Fecha = 1
    Const fpp_Nota = 2
    Const fpp_Serie = 3
    Const fpp_Factura = 4
    Const fpp_FechaF = 5
    Const fpp_TotalAPagar = 6
    Const fpp_Anticipo = 7
    Const fpp_TotalPagado = 8
    Const fpp_Saldo = 9
    Const fpp_Cancelar = 10
    Const fpp_Columnas = 11
    '<--Facturas por Pagar
    ''Facturas Pagadas
    Const fp_Cuenta = 0
    ''' <summary>
    ''' The fp_ values repeat the fpp_ values one for one, so both layouts describe the same 11
    ''' positions.
    ''' </summary>
    Const fp_Fecha = 1
    Const fp_Nota = 2
    Const fp_Serie = 3
    Const fp_Factura = 4
    Const fp_FechaF = 5
    Const fp_TotalAPagar = 6
    Const fp_Anticipo = 7
    Const fp_TotalPagado = 8
    Const fp_Saldo = 9
    Const fp_Cancelar = 10
    Const fp_Columnas = 11
    ''<--Facturas Pagadas
    ''''Facturas Sobre-Pagadas
    Const fsp_Cuenta = 0
    ''' <summary>
    ''' The fsp_ layout is the same 11-position shape again, with Cancelar at 10.
    ''' </summary>
    Const fsp_Fecha = 1
    Const fsp_Nota = 2
    Const fsp_Serie = 3
    Const fsp_Factura = 4
    Const fsp_FechaF = 5
    Const fsp_TotalAPagar = 6
    Const fsp_Anticipo = 7
    Const fsp_TotalPagado = 8
    Const fsp_Saldo = 9
    Const fsp_Cancelar = 10
    Const fsp_Columnas = 11
    ''''<--Facturas Sobre-Pagadas
    ''Facturas canceladas
    Const fc_Cuenta = 0
    Const fc_Fecha = 1
    Const fc_Nota = 2
    Const fc_Serie = 3
    Const fc_Factura = 4
    Const fc_FechaF = 5
    Const fc_TotalAPagar = 6
    Const fc_Anticipo = 7
    Const fc_TotalPagado = 8
    Const fc_Saldo = 9
    ''' <summary>
    ''' Reactivar and Borrar take the last two positions, 10 and 11, which is why fc_Columnas is 12
    ''' instead of 11.
    ''' </summary>
    Const fc_Reactivar = 10
    Const fc_Borrar = 11
    Const fc_Columnas = 12
    ''<--Facturas canceladas

    'Pagos CXP
    Const gp_NumeroDePago = 0
    ''' <summary>
    ''' The payment layout runs from the payment number at 0 to observations at 8, so gp_Columnas is
    ''' 9.
    ''' </summary>
    Const gp_FechaProgramada = 1
    Const gp_ImporteProgramado = 2
    Const gp_ImporteDeAbono = 3
    Const gp_FormaDePago = 4
    Const gp_NumeroDeOperacion = 5
    Const gp_Banco = 6
    Const gp_FechaDeAbono = 7
    Const gp_Observaciones = 8
    Const gp_Columnas = 9

End Class
