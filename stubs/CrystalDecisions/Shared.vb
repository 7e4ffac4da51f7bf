' Plain stand-in for the report renderer's shared types that briroVia.rptNotaDeCred.vb and the invoice reports (AviRptFact32 ... briroVia40) name.
Namespace CrystalDecisions.Shared

    ''' <summary>A parameter of a template; the callers only pass it on.</summary>
    Public Interface IParameterField
    End Interface

    ''' <summary>The formats a report can be exported to; the invoice reports of clsFactura export PDF.</summary>
    Public Enum ExportFormatType
        PortableDocFormat
    End Enum

End Namespace
