' Working stand-in for the ComponentOne C1DockingTab and C1DockingTabPage controls (C1.Win.C1Command), built on Windows Forms' TabControl and TabPage; written from this program's callers, not from the maker's library.
Imports System.ComponentModel

Namespace C1.Win.C1Command

    Public Enum TabStyleEnum
        Office2007
    End Enum

    Public Enum VisualStyle
        Office2003
        Office2007Blue
        Office2010Blue
    End Enum

    Public Class C1DockingTab
        Inherits TabControl
        Implements ISupportInitialize

        ' Look settings, kept as given; the tabs are drawn by Windows Forms.
        Public Property TabStyle As TabStyleEnum
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle
        Public Property Indent As Integer
        Public Property SelectedTabBold As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1DockingTabPage
        Inherits TabPage
    End Class

End Namespace
