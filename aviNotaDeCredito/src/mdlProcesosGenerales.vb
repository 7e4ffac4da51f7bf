' Copies a credit note's number, its database and server, and the names and contents of its PDF,
' XML and CXML files onto a new clsLevantaNDCPDFyXML, then sets its Actualizar flag.
Imports clsLevantaPDFXML

Module mdlProcesosGenerales

    Public Sub EnviarNDCAlServidor(pBaseDeDatos As String, pServidor As String,
                                   pNDC As Integer, pNombrePDF As String,
                                   pArchivoPDF As String, pNombreXML As String,
                                   pArchivoXML As String, pNombreCXML As String,
                                   pArchivoCXML As String)
        Dim lcNDC As New clsLevantaNDCPDFyXML
        With lcNDC
            .BaseDeDatos = pBaseDeDatos
            .Servidor = pServidor
            .NotaDeCredito = pNDC
            .NombrePDF = pNombrePDF
            .ArchivoPDF = pArchivoPDF
            .NombreXML = pNombreXML
            .ArchivoXML = pArchivoXML
            .NombreCXML = pNombreCXML
            .ArchivoCXML = pArchivoCXML
            ' Actualizar is set last, after all nine values are assigned; the instance is neither
            ' kept nor returned.
            .Actualizar = True
        End With
    End Sub

End Module
