' Plain stand-in for the report renderer's engine, written from its callers (aviRptVentasDiarias, aviCancTickets, belvaTra, aviRptDeCompras, briroVia, aviRptCorteDeCaja): a ReportDocument keeps the template name and the data it is handed; no template is read; ExportToDisk writes the data it holds to a plain PDF (EscritorPDF.vb).
Imports System.Collections.ObjectModel
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    ''' <summary>
    ''' Load names the template, SetDataSource hands it a DataTable (or DataSet), and Subreports, by
    ''' name or position, gives the subreports that take their own data. The viewer shows what it holds.
    ''' </summary>
    Public Class ReportDocument
        Implements IReportSource

        Private mSubreportes As New Subreports()

        ''' <summary>The template's path as given to Load, or the subreport's name.</summary>
        Public ReadOnly Property Nombre As String Implements IReportSource.Nombre
        ''' <summary>The DataTable or DataSet last given to SetDataSource.</summary>
        Public ReadOnly Property Datos As Object

        Public Sub New()
        End Sub

        Friend Sub New(ByVal nombreDelSubreporte As String)
            _Nombre = nombreDelSubreporte
        End Sub

        ''' <summary>No template ships, so the file is only named, never read.</summary>
        Public Sub Load(ByVal filename As String)
            _Nombre = filename
        End Sub

        Public Sub SetDataSource(ByVal dataSet As Object)
            _Datos = dataSet
        End Sub

        ''' <summary>Lets go of the data it was handed, and its subreports' (aviRptVentasDiarias, aviCancTickets and aviRptCorteDeCaja close the report they replace).</summary>
        Public Sub Close()
            _Datos = Nothing
            mSubreportes.Clear()
        End Sub

        Public Sub Dispose()
            Close()
        End Sub

        ''' <summary>
        ''' Writes the report to fileName. With no template to lay it out, the PDF lists the report's name
        ''' and every table it was handed, a line per row.
        ''' </summary>
        Public Sub ExportToDisk(ByVal formatType As ExportFormatType, ByVal fileName As String)
            EscritorPDF.Escribir(fileName, IO.Path.GetFileName(If(Nombre, "")), Tablas())
        End Sub

        Public ReadOnly Property Subreports As Subreports
            Get
                Return mSubreportes
            End Get
        End Property

        ''' <summary>Each table handed to the report and its subreports, under a title that says whose it is.</summary>
        Public Function Tablas() As List(Of KeyValuePair(Of String, DataTable)) Implements IReportSource.Tablas
            Dim lista As New List(Of KeyValuePair(Of String, DataTable))
            Dim tabla As DataTable = TryCast(Datos, DataTable)
            If tabla IsNot Nothing Then lista.Add(New KeyValuePair(Of String, DataTable)(tabla.TableName, tabla))
            Dim conjunto As DataSet = TryCast(Datos, DataSet)
            If conjunto IsNot Nothing Then
                For Each t As DataTable In conjunto.Tables
                    lista.Add(New KeyValuePair(Of String, DataTable)(t.TableName, t))
                Next
            End If
            For Each subreporte As ReportDocument In mSubreportes
                For Each par In subreporte.Tablas()
                    lista.Add(New KeyValuePair(Of String, DataTable)(subreporte.Nombre & ": " & par.Key, par.Value))
                Next
            Next
            Return lista
        End Function

    End Class

    ''' <summary>
    ''' The subreports of a ReportDocument. With no template to list them, one asked for by a new name
    ''' or a position past the end is added.
    ''' </summary>
    Public Class Subreports
        Inherits Collection(Of ReportDocument)

        Default Public Overloads ReadOnly Property Item(ByVal subreportName As String) As ReportDocument
            Get
                For Each subreporte As ReportDocument In Me
                    If String.Equals(subreporte.Nombre, subreportName, StringComparison.OrdinalIgnoreCase) Then Return subreporte
                Next
                Add(New ReportDocument(subreportName))
                Return Me(Count - 1)
            End Get
        End Property

        Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As ReportDocument
            Get
                While Count <= index
                    Add(New ReportDocument("Subreporte " & (Count + 1).ToString))
                End While
                Return MyBase.Item(index)
            End Get
        End Property

    End Class

    ''' <summary>Base of a typed report (briroVia.rptNotaDeCred): the resource names it overrides and its definitions.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String

        Public ReadOnly Property ReportDefinition As New ReportDefinition()
        Public ReadOnly Property DataDefinition As New DataDefinition()
    End Class

    ''' <summary>The template's sections; none without a template.</summary>
    Public Class ReportDefinition
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class Section
    End Class

    ''' <summary>The template's parameters; none without a template.</summary>
    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New List(Of IParameterField)
    End Class

End Namespace
