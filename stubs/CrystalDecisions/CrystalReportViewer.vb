' Plain stand-in for the report renderer's viewer control, written from the designers and code of aviRptVentasDiarias, aviCancTickets, belvaTra, aviRptDeCompras, briroVia and aviRptCorteDeCaja: it shows, one tab a table, the data the report it is given holds.
Imports System.Windows.Forms
Imports CrystalDecisions.ReportSource

Namespace CrystalDecisions.Windows.Forms

    Public Enum ToolPanelViewType
        None
    End Enum

    Public Class CrystalReportViewer
        Inherits UserControl

        Private lblReporte As New Label()
        Private tabTablas As New TabControl()
        Private mReportSource As Object

        ' Set by the designers; there is no toolbar, group tree or parameter panel to show or hide.
        Public Property ActiveViewIndex As Integer
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowCopyButton As Boolean = True
        Public Property ShowExportButton As Boolean = True
        Public Property ShowGotoPageButton As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True
        Public Property ShowLogo As Boolean = True
        Public Property ShowPageNavigateButtons As Boolean = True
        Public Property ShowParameterPanelButton As Boolean = True
        Public Property ShowPrintButton As Boolean = True
        Public Property ShowRefreshButton As Boolean = True
        Public Property ToolPanelView As ToolPanelViewType

        Public Sub New()
            tabTablas.Dock = DockStyle.Fill
            lblReporte.Dock = DockStyle.Top
            lblReporte.Height = 20
            lblReporte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Controls.Add(tabTablas)
            Controls.Add(lblReporte)
        End Sub

        ''' <summary>The report to show; each of its tables gets a tab with a read-only grid.</summary>
        Public Property ReportSource As Object
            Get
                Return mReportSource
            End Get
            Set(ByVal value As Object)
                mReportSource = value
                tabTablas.TabPages.Clear()
                lblReporte.Text = ""
                Dim reporte As IReportSource = TryCast(value, IReportSource)
                If reporte Is Nothing Then Return
                lblReporte.Text = IO.Path.GetFileName(If(reporte.Nombre, ""))
                For Each par In reporte.Tablas()
                    Dim pagina As New TabPage(par.Key)
                    Dim rejilla As New DataGridView()
                    rejilla.Dock = DockStyle.Fill
                    rejilla.ReadOnly = True
                    rejilla.AllowUserToAddRows = False
                    rejilla.AllowUserToDeleteRows = False
                    rejilla.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                    rejilla.DataSource = par.Value
                    pagina.Controls.Add(rejilla)
                    tabTablas.TabPages.Add(pagina)
                Next
            End Set
        End Property

    End Class

End Namespace
