' Working stand-in for the Chart control of System.Windows.Forms.DataVisualization.Charting (Mono ships the assembly with its members unimplemented); written from this program's callers (aviEstadisticaVtasPorFecha, aviListasDePrecios, clsCapturarPrecios), not from the maker's library.
'
' It draws what the callers build: column series of points (X in order, Y the value, AxisLabel under the column,
' the value above it when IsValueShownAsLabel), in the first chart area, as the series of a chart are drawn when
' none names its area; the other areas stay empty below it. The first legend, with its title, lists the series.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Draws the callers' column series on a WinForms control: any add, remove or clear in its
    ''' element collections invalidates the Chart, and OnPaint lays out the legend and areas and
    ''' recomputes the Y range from the points at each paint; SeriesChartType has only Column,
    ''' unlike the library's many chart types.
    ''' </summary>
    Public Enum SeriesChartType
        Column
    End Enum

    Public Class ChartArea
        Public Property BorderWidth As Integer = 1
        Public Property BackColor As Color = Color.Empty
        Friend Minimo As Double = 0
        Friend Maximo As Double = 0

        ''' <summary>The Y scale of the area, taken from the series drawn in it when it is next painted.</summary>
        Public Sub RecalculateAxesScale()
            ' Only zeroes the stored range, which DibujarSeries overwrites at the next paint,
            ' whereas the library recomputes the axis scale at once.
            Minimo = 0 : Maximo = 0
        End Sub
    End Class

    Public Class DataPoint
        Friend XValue As Double
        Friend YValue As Double
        Public Property AxisLabel As String = ""

        Public Sub SetValueXY(x As Object, y As Object)
            XValue = Convert.ToDouble(x)
            YValue = Convert.ToDouble(y)
        End Sub
    End Class

    Public Class Series
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property IsValueShownAsLabel As Boolean
        Public Property LegendText As String = ""
        Public Property BorderWidth As Integer = 1
        Public Property BorderColor As Color = Color.Empty
        Public Property LabelBackColor As Color = Color.Empty
        Public ReadOnly Property Points As New Collection(Of DataPoint)
    End Class

    Public Class Legend
        Public Property Title As String = ""
        Public Property BackColor As Color = Color.Empty
        Public Property IsDockedInsideChartArea As Boolean = True
    End Class

    Public Class Title
        Public Property Text As String = ""
    End Class

    Public Class Annotation
    End Class

    ''' <summary>A collection of the chart's elements; any change repaints the chart.</summary>
    Public Class ElementosDeLaGrafica(Of T)
        Inherits Collection(Of T)
        Private ReadOnly mGrafica As Chart

        Friend Sub New(grafica As Chart)
            mGrafica = grafica
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            mGrafica.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            mGrafica.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            mGrafica.Invalidate()
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Shared ReadOnly Colores() As Color = {Color.RoyalBlue, Color.Orange, Color.Firebrick, Color.SeaGreen, Color.MediumPurple}

        Public ReadOnly Property ChartAreas As ElementosDeLaGrafica(Of ChartArea)
        Public ReadOnly Property Series As ElementosDeLaGrafica(Of Series)
        Public ReadOnly Property Legends As ElementosDeLaGrafica(Of Legend)
        ''' <summary>
        ''' Titles are kept here, but OnPaint never draws them, unlike the library, which draws each
        ''' title on the chart.
        ''' </summary>
        Public ReadOnly Property Titles As ElementosDeLaGrafica(Of Title)
        Public ReadOnly Property Annotations As ElementosDeLaGrafica(Of Annotation)

        Public Sub New()
            ChartAreas = New ElementosDeLaGrafica(Of ChartArea)(Me)
            Series = New ElementosDeLaGrafica(Of Series)(Me)
            Legends = New ElementosDeLaGrafica(Of Legend)(Me)
            Titles = New ElementosDeLaGrafica(Of Title)(Me)
            Annotations = New ElementosDeLaGrafica(Of Annotation)(Me)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint, True)
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            If ChartAreas.Count = 0 Then Return
            Dim Zona As Rectangle = ClientRectangle
            Zona.Inflate(-6, -6)

            ' The first legend takes a column at the right when it is docked outside the areas.
            If Legends.Count > 0 Then
                ' Only the first legend is drawn here; the library draws every legend in the
                ' collection.
                Dim Leyenda As Legend = Legends(0)
                Dim Ancho As Integer = CInt(Series.Select(Function(x) g.MeasureString(x.LegendText, Font).Width + 24).
                                               Concat({g.MeasureString(Leyenda.Title, Font).Width + 8}).Max())
                Dim Caja As New Rectangle(Zona.Right - Ancho, Zona.Top, Ancho, 20 + 16 * Series.Count)
                If Not Leyenda.IsDockedInsideChartArea Then Zona.Width -= Ancho + 6
                Using Fondo As New SolidBrush(If(Leyenda.BackColor.IsEmpty, Color.White, Leyenda.BackColor))
                    g.FillRectangle(Fondo, Caja)
                End Using
                g.DrawRectangle(Pens.Black, Caja)
                g.DrawString(Leyenda.Title, Font, Brushes.Black, Caja.Left + 4, Caja.Top + 2)
                For i As Integer = 0 To Series.Count - 1
                    Using Pincel As New SolidBrush(ColorDe(i))
                        g.FillRectangle(Pincel, Caja.Left + 4, Caja.Top + 20 + 16 * i, 12, 12)
                    End Using
                    g.DrawString(Series(i).LegendText, Font, Brushes.Black, Caja.Left + 20, Caja.Top + 18 + 16 * i)
                Next
            End If

            ' The areas share the height, one under the other.
            Dim Alto As Integer = Zona.Height \ ChartAreas.Count
            For a As Integer = 0 To ChartAreas.Count - 1
                Dim Area As ChartArea = ChartAreas(a)
                Dim Marco As New Rectangle(Zona.Left, Zona.Top + a * Alto, Zona.Width, Alto - 4)
                Using Fondo As New SolidBrush(If(Area.BackColor.IsEmpty, Color.White, Area.BackColor))
                    g.FillRectangle(Fondo, Marco)
                End Using
                Using Borde As New Pen(Color.Black, Math.Max(1, Area.BorderWidth))
                    g.DrawRectangle(Borde, Marco)
                End Using
                If a = 0 Then DibujarSeries(g, Area, Marco)
            Next
        End Sub

        Private Function ColorDe(i As Integer) As Color
            Return Colores(i Mod Colores.Length)
        End Function

        ''' <summary>Columns from the zero line, side by side per X position, labels below and values above.</summary>
        Private Sub DibujarSeries(g As Graphics, Area As ChartArea, Marco As Rectangle)
            Dim Puntos = Series.SelectMany(Function(s) s.Points).ToList()
            If Puntos.Count = 0 Then Return
            Area.Minimo = Math.Min(0, Puntos.Min(Function(p) p.YValue))
            Area.Maximo = Math.Max(0, Puntos.Max(Function(p) p.YValue))
            If Area.Maximo = Area.Minimo Then Area.Maximo = Area.Minimo + 1
            Dim Trazo As Rectangle = Rectangle.FromLTRB(Marco.Left + 8, Marco.Top + 18, Marco.Right - 8, Marco.Bottom - 18)
            If Trazo.Width <= 0 OrElse Trazo.Height <= 0 Then Return
            Dim Posiciones = Puntos.Select(Function(p) p.XValue).Distinct().OrderBy(Function(x) x).ToList()
            Dim AnchoPosicion As Single = CSng(Trazo.Width / Posiciones.Count)
            Dim AnchoColumna As Single = AnchoPosicion * 0.8F / Math.Max(1, Series.Count)
            Dim YDe = Function(v As Double) CSng(Trazo.Bottom - (v - Area.Minimo) / (Area.Maximo - Area.Minimo) * Trazo.Height)
            g.DrawLine(Pens.Black, Trazo.Left, YDe(0), Trazo.Right, YDe(0))
            For s As Integer = 0 To Series.Count - 1
                Dim Serie As Series = Series(s)
                For Each Punto As DataPoint In Serie.Points
                    Dim i As Integer = Posiciones.IndexOf(Punto.XValue)
                    Dim x As Single = Trazo.Left + i * AnchoPosicion + AnchoPosicion * 0.1F + s * AnchoColumna
                    Dim y1 As Single = Math.Min(YDe(Punto.YValue), YDe(0))
                    Dim y2 As Single = Math.Max(YDe(Punto.YValue), YDe(0))
                    Using Pincel As New SolidBrush(ColorDe(s))
                        g.FillRectangle(Pincel, x, y1, AnchoColumna, Math.Max(1, y2 - y1))
                    End Using
                    If Not Serie.BorderColor.IsEmpty Then
                        Using Borde As New Pen(Serie.BorderColor, Math.Max(1, Serie.BorderWidth))
                            g.DrawRectangle(Borde, x, y1, AnchoColumna, Math.Max(1, y2 - y1))
                        End Using
                    End If
                    If Serie.IsValueShownAsLabel Then
                        Dim Texto As String = Punto.YValue.ToString()
                        Dim Medida As SizeF = g.MeasureString(Texto, Font)
                        Dim Etiqueta As New RectangleF(x + (AnchoColumna - Medida.Width) / 2, y1 - Medida.Height, Medida.Width, Medida.Height)
                        If Not Serie.LabelBackColor.IsEmpty Then
                            Using Fondo As New SolidBrush(Serie.LabelBackColor)
                                g.FillRectangle(Fondo, Etiqueta)
                            End Using
                        End If
                        g.DrawString(Texto, Font, Brushes.Black, Etiqueta.Location)
                    End If
                    If s = 0 Then g.DrawString(Punto.AxisLabel, Font, Brushes.Black, Trazo.Left + i * AnchoPosicion + 2, Trazo.Bottom + 2)
                Next
            Next
        End Sub
    End Class

End Namespace
