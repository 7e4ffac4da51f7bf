' Working stand-in for the ComponentOne C1FlexGrid control, built on Windows Forms' DataGridView; written from this program's callers, not from the maker's library.
'
' Row 0 is the fixed header row (the DataGridView column headers), so grid row r is DataGridView row r - 1,
' Rows.Count counts the header, and data rows run from 1 to Rows.Count - 1. The row that AllowAddNew shows
' for typing is not counted until something is typed into it. Columns keep their indexes.
'
' ColumnInfo, this stand-in's own plain format (the parts' .resx files hold it):
'   "<fixed columns>|<caption>,<width>[,Boolean]|<caption>,<width>[,Boolean]|..."
'   one "|" field per column, in order. The first <fixed columns> columns are read-only and painted
'   SystemColors.Control. An empty width lets the grid choose, a width of 0 hides the column, and
'   "Boolean" shows the column as check boxes. Example: "1|No.,40|Descripcion,300".
Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid

    Public Enum AllowDraggingEnum
        None
    End Enum

    ''' <summary>MoveDown leaves Enter to the grid (down a row); MoveAcross moves Enter to the next column.</summary>
    Public Enum KeyActionEnum
        MoveDown
        MoveAcross
        MoveAcrossOut
    End Enum

    Public Enum VisualStyle
        Office2010Blue
    End Enum

    Public Enum BorderStyleEnum
        None
        [Double]
    End Enum

    Public Class RowColEventArgs
        Inherits EventArgs

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer

        Public Sub New(fila As Integer, columna As Integer)
            Row = fila
            Col = columna
        End Sub
    End Class

    ''' <summary>A cell border; kept for the callers, a DataGridView draws no per-cell borders.</summary>
    Public Class CellBorder
        Public Property Color As Color
        Public Property Style As BorderStyleEnum
    End Class

    Public Class CellStyle
        Public ReadOnly Property Name As String
        Public Property BackColor As Color
        Public ReadOnly Property Border As New CellBorder

        Public Sub New(nombre As String)
            Name = nombre
        End Sub
    End Class

    ''' <summary>A block of cells; setting Style paints its back color on every data cell of the block.</summary>
    Public Class CellRange
        Private ReadOnly mGrid As C1FlexGrid
        Private ReadOnly mFila1, mColumna1, mFila2, mColumna2 As Integer
        Private mEstilo As CellStyle

        Friend Sub New(grid As C1FlexGrid, fila1 As Integer, columna1 As Integer, fila2 As Integer, columna2 As Integer)
            mGrid = grid
            mFila1 = Math.Min(fila1, fila2) : mFila2 = Math.Max(fila1, fila2)
            mColumna1 = Math.Min(columna1, columna2) : mColumna2 = Math.Max(columna1, columna2)
        End Sub

        Public Property Style As CellStyle
            Get
                Return mEstilo
            End Get
            Set(value As CellStyle)
                mEstilo = value
                For fila As Integer = Math.Max(mFila1, 1) To Math.Min(mFila2, mGrid.Rows.Count - 1)
                    For columna As Integer = Math.Max(mColumna1, 0) To Math.Min(mColumna2, mGrid.Columns.Count - 1)
                        mGrid.PintarCelda(fila, columna, If(value Is Nothing, Color.Empty, value.BackColor))
                    Next
                Next
            End Set
        End Property
    End Class

    Public Class C1FlexGrid
        Inherits DataGridView

        Private mColumnInfo As String = ""
        Private mColumnasFijas As Integer = 0
        Private mExtendLastCol As Boolean = False
        Private mAllowAddNew As Boolean = False
        Private mFilaParaEscribir As DataGridViewRow
        Private mFila As Integer = -1
        Private mColumna As Integer = -1
        Private ReadOnly mFilas As RowCollection
        Private ReadOnly mEstilos As New CellStyleCollection

        Public Event AfterEdit(sender As Object, e As RowColEventArgs)
        Public Event CellChanged(sender As Object, e As RowColEventArgs)
        Public Event EnterCell As EventHandler
        Public Event LeaveCell As EventHandler
        Public Event RowColChange As EventHandler

        Public Sub New()
            mFilas = New RowCollection(Me)
            RowHeadersVisible = False
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            MultiSelect = False
            SelectionMode = DataGridViewSelectionMode.CellSelect
            EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            BackgroundColor = SystemColors.Window
        End Sub

#Region "Layout"

        ''' <summary>The column layout; see the format at the top of this file.</summary>
        Public Property ColumnInfo As String
            Get
                Return mColumnInfo
            End Get
            Set(value As String)
                mColumnInfo = If(value, "")
                Columns.Clear()
                mFilaParaEscribir = Nothing
                mColumnasFijas = 0
                If mColumnInfo.Trim = "" Then Return
                Dim campos() As String = mColumnInfo.Split("|"c)
                mColumnasFijas = CInt(Val(campos(0)))
                For i As Integer = 1 To campos.Length - 1
                    Dim datos() As String = campos(i).Split(","c)
                    Dim columna As DataGridViewColumn
                    If datos.Length > 2 AndAlso datos(2).Trim.ToLower = "boolean" Then
                        columna = New DataGridViewCheckBoxColumn()
                    Else
                        columna = New DataGridViewTextBoxColumn()
                    End If
                    columna.HeaderText = datos(0)
                    columna.SortMode = DataGridViewColumnSortMode.NotSortable
                    If datos.Length > 1 AndAlso datos(1).Trim <> "" Then
                        If CInt(Val(datos(1))) = 0 Then columna.Visible = False Else columna.Width = CInt(Val(datos(1)))
                    End If
                    If i - 1 < mColumnasFijas Then
                        columna.ReadOnly = True
                        columna.DefaultCellStyle.BackColor = SystemColors.Control
                    End If
                    Columns.Add(columna)
                Next
                AjustarUltimaColumna()
                If mAllowAddNew Then AgregarFilaParaEscribir()
            End Set
        End Property

        ''' <summary>Kept as given; the look comes from Windows Forms.</summary>
        Public Property StyleInfo As String = ""
        Public Property VisualStyle As VisualStyle
        Public Property AllowDragging As AllowDraggingEnum
        Public Property KeyActionEnter As KeyActionEnum
        Public Property KeyActionTab As KeyActionEnum

        Public Property ExtendLastCol As Boolean
            Get
                Return mExtendLastCol
            End Get
            Set(value As Boolean)
                mExtendLastCol = value
                AjustarUltimaColumna()
            End Set
        End Property

        Private Sub AjustarUltimaColumna()
            Dim ultima As DataGridViewColumn = Columns.GetLastColumn(DataGridViewElementStates.Visible, DataGridViewElementStates.None)
            If ultima IsNot Nothing Then
                ultima.AutoSizeMode = If(mExtendLastCol, DataGridViewAutoSizeColumnMode.Fill, DataGridViewAutoSizeColumnMode.NotSet)
            End If
        End Sub

        Public Sub AutoSizeCols()
            AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

        Public Property AllowEditing As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                If Not value Then EndEdit()
                [ReadOnly] = Not value
            End Set
        End Property

        ''' <summary>
        ''' Shows a blank row at the end for typing; a value typed into it makes it a data row and a new blank row
        ''' follows. Kept by this class, not by DataGridView's own new row, which Mono does not bring back reliably.
        ''' </summary>
        Public Property AllowAddNew As Boolean
            Get
                Return mAllowAddNew
            End Get
            Set(value As Boolean)
                If value = mAllowAddNew Then Return
                mAllowAddNew = value
                If value Then
                    AgregarFilaParaEscribir()
                Else
                    EndEdit()
                    If mFilaParaEscribir IsNot Nothing AndAlso mFilaParaEscribir.Index >= 0 Then MyBase.Rows.Remove(mFilaParaEscribir)
                    mFilaParaEscribir = Nothing
                End If
            End Set
        End Property

        Private Sub AgregarFilaParaEscribir()
            If Columns.Count = 0 OrElse mFilaParaEscribir IsNot Nothing Then Return
            mFilaParaEscribir = MyBase.Rows(MyBase.Rows.Add())
        End Sub

        Public Property AllowDelete As Boolean
            Get
                Return AllowUserToDeleteRows
            End Get
            Set(value As Boolean)
                AllowUserToDeleteRows = value
            End Set
        End Property

#End Region

#Region "Rows and cells"

        Public Shadows ReadOnly Property Rows As RowCollection
            Get
                Return mFilas
            End Get
        End Property

        ''' <summary>Data rows, without the row that AllowAddNew shows for typing.</summary>
        Private ReadOnly Property FilasDeDatos As Integer
            Get
                Return MyBase.Rows.Count - If(mFilaParaEscribir Is Nothing, 0, 1)
            End Get
        End Property

        Private Sub AjustarFilas(filas As Integer)
            If filas < 0 Then filas = 0
            While FilasDeDatos > filas
                MyBase.Rows.RemoveAt(FilasDeDatos - 1)
            End While
            While FilasDeDatos < filas
                AgregarFila()
            End While
        End Sub

        Private Function AgregarFila() As Integer
            If mFilaParaEscribir IsNot Nothing Then
                Dim indice As Integer = mFilaParaEscribir.Index
                MyBase.Rows.Insert(indice, 1)
                Return indice
            End If
            Return MyBase.Rows.Add()
        End Function

        ''' <summary>Cell text or value; row 0 is the caption of the column.</summary>
        Default Public Shadows Property Item(fila As Integer, columna As Integer) As Object
            Get
                If fila = 0 Then Return Columns(columna).HeaderText
                Return MyBase.Rows(fila - 1).Cells(columna).Value
            End Get
            Set(value As Object)
                If fila = 0 Then
                    Columns(columna).HeaderText = If(value Is Nothing, "", value.ToString)
                Else
                    MyBase.Rows(fila - 1).Cells(columna).Value = value
                End If
            End Set
        End Property

        ''' <summary>Adds a row at the end; the text's tab-separated parts fill the columns from 0.</summary>
        Public Sub AddItem(texto As String)
            AddItem(If(texto, "").Split(ControlChars.Tab))
        End Sub

        Public Sub AddItem(valores() As Object)
            Dim indice As Integer = AgregarFila()
            If valores Is Nothing Then Return
            For columna As Integer = 0 To Math.Min(valores.Length, Columns.Count) - 1
                MyBase.Rows(indice).Cells(columna).Value = valores(columna)
            Next
        End Sub

        ''' <summary>The cursor row (1 and up), or -1 when no cell is current.</summary>
        Public Property Row As Integer
            Get
                Return mFila
            End Get
            Set(value As Integer)
                MoverA(value, mColumna)
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return mColumna
            End Get
            Set(value As Integer)
                MoverA(mFila, value)
            End Set
        End Property

        ''' <summary>One cell is selected at a time, so the selection ends on the cursor row.</summary>
        Public ReadOnly Property RowSel As Integer
            Get
                Return mFila
            End Get
        End Property

        Private Sub MoverA(fila As Integer, columna As Integer)
            If fila < 1 OrElse fila > MyBase.Rows.Count Then Return
            If columna < 0 OrElse columna >= Columns.Count OrElse Not Columns(columna).Visible Then
                Dim primera As DataGridViewColumn = Columns.GetFirstColumn(DataGridViewElementStates.Visible)
                If primera Is Nothing Then Return
                columna = primera.Index
            End If
            CurrentCell = MyBase.Rows(fila - 1).Cells(columna)
        End Sub

#End Region

#Region "Styles"

        Public ReadOnly Property Styles As CellStyleCollection
            Get
                Return mEstilos
            End Get
        End Property

        Public Function GetCellRange(fila1 As Integer, columna1 As Integer, fila2 As Integer, columna2 As Integer) As CellRange
            Return New CellRange(Me, fila1, columna1, fila2, columna2)
        End Function

        ''' <summary>The style the cell is shown with: its own back color, else its column's, else the grid's.</summary>
        Public Function GetCellStyleDisplay(fila As Integer, columna As Integer) As CellStyle
            Dim estilo As New CellStyle("")
            If fila = 0 Then
                estilo.BackColor = ColumnHeadersDefaultCellStyle.BackColor
            ElseIf Not MyBase.Rows(fila - 1).Cells(columna).Style.BackColor.IsEmpty Then
                estilo.BackColor = MyBase.Rows(fila - 1).Cells(columna).Style.BackColor
            ElseIf Not Columns(columna).DefaultCellStyle.BackColor.IsEmpty Then
                estilo.BackColor = Columns(columna).DefaultCellStyle.BackColor
            Else
                estilo.BackColor = DefaultCellStyle.BackColor
            End If
            Return estilo
        End Function

        ''' <summary>Paints one data cell; the cursor shows the same color, so a styled current cell shows it.</summary>
        Friend Sub PintarCelda(fila As Integer, columna As Integer, color As Color)
            Dim estilo As DataGridViewCellStyle = MyBase.Rows(fila - 1).Cells(columna).Style
            estilo.BackColor = color
            estilo.SelectionBackColor = color
            estilo.SelectionForeColor = If(color.IsEmpty, Color.Empty, DefaultCellStyle.ForeColor)
        End Sub

#End Region

#Region "Events"

        ''' <summary>Raises LeaveCell on the old cell, then RowColChange and EnterCell on the new one.</summary>
        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            Dim fila As Integer = If(CurrentCell Is Nothing, -1, CurrentCell.RowIndex + 1)
            Dim columna As Integer = If(CurrentCell Is Nothing, -1, CurrentCell.ColumnIndex)
            If fila = mFila AndAlso columna = mColumna Then Return
            If mFila > 0 AndAlso mFila <= MyBase.Rows.Count AndAlso mColumna >= 0 AndAlso mColumna < Columns.Count Then
                RaiseEvent LeaveCell(Me, EventArgs.Empty)
            End If
            mFila = fila
            mColumna = columna
            If mFila > 0 AndAlso mColumna >= 0 Then
                RaiseEvent RowColChange(Me, EventArgs.Empty)
                RaiseEvent EnterCell(Me, EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            If mFilaParaEscribir IsNot Nothing AndAlso e.RowIndex = mFilaParaEscribir.Index _
               AndAlso Not String.IsNullOrEmpty(Convert.ToString(MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)) Then
                mFilaParaEscribir = Nothing
                AgregarFilaParaEscribir()
            End If
            RaiseEvent AfterEdit(Me, New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex))
        End Sub

        Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If e.RowIndex >= 0 Then RaiseEvent CellChanged(Me, New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex))
        End Sub

        ''' <summary>Keys typed into a cell's editor reach the grid's KeyPress first, so a handler can drop them.</summary>
        Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            RemoveHandler e.Control.KeyPress, AddressOf EditorKeyPress
            AddHandler e.Control.KeyPress, AddressOf EditorKeyPress
        End Sub

        Private Sub EditorKeyPress(sender As Object, e As KeyPressEventArgs)
            OnKeyPress(e)
        End Sub

        ''' <summary>The grid's own cell editor taking the focus is not the grid losing it.</summary>
        Protected Overrides Sub OnLostFocus(e As EventArgs)
            If IsCurrentCellInEditMode Then Return
            MyBase.OnLostFocus(e)
        End Sub

        ''' <summary>Enter moves to the next column under KeyActionEnter = MoveAcross, else down; Delete removes the row under AllowDelete.</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If keyData = Keys.Enter AndAlso KeyActionEnter = KeyActionEnum.MoveAcross AndAlso CurrentCell IsNot Nothing Then
                EndEdit()
                Dim fila As Integer = CurrentCell.RowIndex
                Dim columna As Integer = CurrentCell.ColumnIndex + 1
                While columna < Columns.Count AndAlso Not Columns(columna).Visible
                    columna += 1
                End While
                If columna >= Columns.Count Then
                    columna = Math.Min(mColumnasFijas, Columns.Count - 1)
                    fila += 1
                End If
                If fila < MyBase.Rows.Count Then MoverA(fila + 1, columna)
                Return True
            End If
            ' While editing, Enter moves down once the value is in, so a row typed at the end is followed to the next one.
            If keyData = Keys.Enter AndAlso IsCurrentCellInEditMode Then
                Dim celda As DataGridViewCell = CurrentCell
                EndEdit()
                MoverA(celda.RowIndex + 2, celda.ColumnIndex)
                Return True
            End If
            If keyData = Keys.Delete AndAlso AllowUserToDeleteRows AndAlso Not IsCurrentCellInEditMode _
               AndAlso CurrentCell IsNot Nothing AndAlso MyBase.Rows(CurrentCell.RowIndex) IsNot mFilaParaEscribir Then
                MyBase.Rows.RemoveAt(CurrentCell.RowIndex)
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

#End Region

        ''' <summary>Rows.Count counts the header row; setting it adds blank rows or drops rows from the end.</summary>
        Public Class RowCollection
            Private ReadOnly mGrid As C1FlexGrid

            Friend Sub New(grid As C1FlexGrid)
                mGrid = grid
            End Sub

            Public Property Count As Integer
                Get
                    Return mGrid.FilasDeDatos + 1
                End Get
                Set(value As Integer)
                    mGrid.AjustarFilas(value - 1)
                End Set
            End Property

            Public Property DefaultSize As Integer
                Get
                    Return mGrid.RowTemplate.Height
                End Get
                Set(value As Integer)
                    mGrid.RowTemplate.Height = value
                End Set
            End Property
        End Class

        ''' <summary>Named styles; Add returns the style already held under that name, if any.</summary>
        Public Class CellStyleCollection
            Private ReadOnly mEstilos As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)

            Public Function Add(nombre As String) As CellStyle
                If Not mEstilos.ContainsKey(nombre) Then mEstilos(nombre) = New CellStyle(nombre)
                Return mEstilos(nombre)
            End Function

            Default Public ReadOnly Property Item(nombre As String) As CellStyle
                Get
                    Return mEstilos(nombre)
                End Get
            End Property
        End Class

    End Class

End Namespace
