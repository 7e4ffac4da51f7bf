' Plain stand-in for the report renderer's shared types that 056 rptNotaDeCred.vb names.
Namespace CrystalDecisions.Shared

    ''' <summary>A parameter of a template; the callers only pass it on.</summary>
    Public Interface IParameterField
    End Interface

End Namespace
