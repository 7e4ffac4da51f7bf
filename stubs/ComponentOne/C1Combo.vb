' Working stand-in for the ComponentOne C1Combo control (C1.Win.C1List), built on Windows Forms' ComboBox; written from this program's callers, not from the maker's library.
'
' AddItem("text;value") splits the row on AddItemSeparator; the list and the text show the first part,
' and Columns(i).Value gives the i-th part of the selected row (Nothing when no row is selected).
' Items added through ComboBox.Items have their text as column 0. Change is raised with TextChanged,
' after the selection has moved.
Imports System.ComponentModel

Namespace C1.Win.C1List

    Public Enum ComboStyleEnum
        DropdownList
    End Enum

    Public Enum DataModeEnum
        AddItem
    End Enum

    Public Enum MatchEntryEnum
        Extended
    End Enum

    Public Enum LineStyleEnum
        None
    End Enum

    Public Enum VisualStyle
        Office2007Blue
    End Enum

    Public Class C1Combo
        Inherits ComboBox
        Implements ISupportInitialize

        Private ReadOnly mColumnas As ComboColumnCollection
        Private mTextoAnterior As String = ""

        Public Event Change As EventHandler

        Public Sub New()
            mColumnas = New ComboColumnCollection(Me)
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

#Region "Rows"

        Public Property AddItemSeparator As Char = ";"c

        Public Sub AddItem(fila As String)
            Items.Add(New ComboRow(If(fila, "").Split(AddItemSeparator)))
        End Sub

        Public Sub ClearItems()
            Items.Clear()
            If Text <> mTextoAnterior Then OnTextChanged(EventArgs.Empty)
        End Sub

        ''' <summary>The columns stay as the rows define them, so there is nothing to hold.</summary>
        Public Sub HoldFields()
        End Sub

        Public ReadOnly Property ListCount As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public ReadOnly Property Columns As ComboColumnCollection
            Get
                Return mColumnas
            End Get
        End Property

        ''' <summary>In a drop-down list the text picks the row that shows it; an empty or unknown text picks none.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                If DropDownStyle <> ComboBoxStyle.DropDownList Then
                    MyBase.Text = value
                ElseIf String.IsNullOrEmpty(value) Then
                    SelectedIndex = -1
                Else
                    SelectedIndex = FindStringExact(value)
                End If
            End Set
        End Property

        ''' <summary>A new selection changes the text, so TextChanged and Change follow once the row is selected.</summary>
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Text <> mTextoAnterior Then OnTextChanged(EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If Text = mTextoAnterior Then Return
            mTextoAnterior = Text
            MyBase.OnTextChanged(e)
            RaiseEvent Change(Me, e)
        End Sub

#End Region

#Region "Designer settings"

        Public Property ComboStyle As ComboStyleEnum
            Get
                Return ComboStyleEnum.DropdownList
            End Get
            Set(value As ComboStyleEnum)
                DropDownStyle = ComboBoxStyle.DropDownList
            End Set
        End Property

        Public Property EditorBackColor As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property

        Public Property EditorForeColor As Color
            Get
                Return ForeColor
            End Get
            Set(value As Color)
                ForeColor = value
            End Set
        End Property

        Public Property EditorFont As Font
            Get
                Return Font
            End Get
            Set(value As Font)
                Font = value
            End Set
        End Property

        Public Property MouseCursor As Cursor
            Get
                Return Cursor
            End Get
            Set(value As Cursor)
                Cursor = value
            End Set
        End Property

        ' Look and layout settings, kept as given; the list is drawn by Windows Forms.
        Public Property AllowColMove As Boolean
        Public Property AllowColSelect As Boolean
        Public Property AllowSort As Boolean
        Public Property AlternatingRows As Boolean
        Public Property AutoCompletion As Boolean
        Public Property AutoDropDown As Boolean
        Public Property AutoSelect As Boolean
        Public Property Caption As String = ""
        Public Property CharacterCasing As CharacterCasing
        Public Property ColumnHeaders As Boolean
        Public Property DataMode As DataModeEnum
        Public Property DeadAreaBackColor As Color
        Public Property MatchEntry As MatchEntryEnum
        Public Property MatchEntryTimeout As Long
        Public Property PropBag As String = ""
        Public Property RowSubDividerColor As Color
        Public Property VisualStyle As VisualStyle
        Public ReadOnly Property RowDivider As New ComboRowDivider
        Public ReadOnly Property Images As New List(Of Image)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#End Region

    End Class

    Public Class ComboRowDivider
        Public Property Style As LineStyleEnum
    End Class

    ''' <summary>One AddItem row; shows its first part.</summary>
    Public Class ComboRow
        Public ReadOnly Property Valores As String()

        Public Sub New(valores() As String)
            Me.Valores = valores
        End Sub

        Public Overrides Function ToString() As String
            Return Valores(0)
        End Function
    End Class

    Public Class ComboColumnCollection
        Private ReadOnly mCombo As C1Combo

        Friend Sub New(combo As C1Combo)
            mCombo = combo
        End Sub

        Default Public ReadOnly Property Item(indice As Integer) As ComboColumn
            Get
                Return New ComboColumn(mCombo, indice)
            End Get
        End Property
    End Class

    Public Class ComboColumn
        Private ReadOnly mCombo As C1Combo
        Private ReadOnly mIndice As Integer

        Friend Sub New(combo As C1Combo, indice As Integer)
            mCombo = combo
            mIndice = indice
        End Sub

        ''' <summary>This column's part of the selected row.</summary>
        Public ReadOnly Property Value As Object
            Get
                Dim fila As Object = mCombo.SelectedItem
                If fila Is Nothing Then Return Nothing
                If TypeOf fila Is ComboRow Then
                    Dim valores() As String = DirectCast(fila, ComboRow).Valores
                    Return If(mIndice < valores.Length, valores(mIndice), Nothing)
                End If
                Return If(mIndice = 0, mCombo.GetItemText(fila), Nothing)
            End Get
        End Property
    End Class

End Namespace
