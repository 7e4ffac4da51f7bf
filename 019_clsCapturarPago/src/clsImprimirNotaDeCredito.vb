Namespace Global.clsImprimirNotaDeCredito

    ''' <summary>
    ''' Credit-note printing class of the missing clsImprimirNotaDeCredito library. ucCapturaDePago
    ''' only creates one (field _creditNoteReport) and calls nothing on it, so it holds no members
    ''' yet; 057's ImprimirNotaDeCredito(...) belongs here when that part joins.
    ''' </summary>
    Public Class clsImprimirNotaDeCredito

    End Class

End Namespace
