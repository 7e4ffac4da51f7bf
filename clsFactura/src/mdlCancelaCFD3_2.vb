''' <summary>
''' Holds version 3.2 cancellation inputs as strings. Folios and Folio are nested type declarations
''' only, so a Cancelacion3_2 value stores no UUID.
''' </summary>
Module mdlCancelaCFD3_2
    Public Structure Cancelacion3_2
        Dim rfc As String
        Dim certificado As String
        Dim llaveCertificado As String
        Structure Folios
            Structure Folio
                Dim UUID As String
            End Structure
        End Structure
    End Structure
End Module
