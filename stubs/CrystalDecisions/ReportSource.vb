' Plain stand-in for the report renderer's source interface: what a viewer reads from the report it is given (written from the callers' ReportSource assignments).
Namespace CrystalDecisions.ReportSource

    Public Interface IReportSource
        ''' <summary>The template's name.</summary>
        ReadOnly Property Nombre As String
        ''' <summary>The tables handed to the report, each under a title.</summary>
        Function Tablas() As List(Of KeyValuePair(Of String, DataTable))
    End Interface

End Namespace
