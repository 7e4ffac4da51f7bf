' Plain stand-in for the report renderer's shared types that 056 rptNotaDeCred.vb and the invoice reports (066-071) name.
Namespace CrystalDecisions.Shared

    ''' <summary>A parameter of a template; the callers only pass it on.</summary>
    Public Interface IParameterField
    End Interface

    ''' <summary>The formats a report can be exported to; the invoice reports of 020 export PDF.</summary>
    Public Enum ExportFormatType
        PortableDocFormat
    End Enum

End Namespace
