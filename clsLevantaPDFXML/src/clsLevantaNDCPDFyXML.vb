''' <summary>
''' Stores the PDF, XML and extra XML of a credit note, keyed by its number. Set the properties,
''' then Actualizar = True; frmLevantarPDFyXMLSP reads the files and saves them in the background.
''' </summary>
Public Class clsLevantaNDCPDFyXML
    Private frmLevantar As New frmLevantarPDFyXMLSP

    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal value As String)
            frmLevantar.BaseDeDatos = value
        End Set
    End Property

    Public WriteOnly Property Servidor() As String
        Set(ByVal value As String)
            frmLevantar.Servidor = value
        End Set
    End Property

    Public WriteOnly Property NotaDeCredito() As Integer
        Set(ByVal value As Integer)
            frmLevantar.NotaDeCredito = value
        End Set
    End Property

    Public WriteOnly Property NombrePDF() As String
        Set(ByVal value As String)
            frmLevantar.NombrePDF = value
        End Set
    End Property

    Public WriteOnly Property ArchivoPDF() As String
        Set(ByVal value As String)
            frmLevantar.ArchivoPDF = value
        End Set
    End Property

    Public WriteOnly Property NombreXML() As String
        Set(ByVal value As String)
            frmLevantar.NombreXML = value
        End Set
    End Property

    Public WriteOnly Property ArchivoXML() As String
        Set(ByVal value As String)
            frmLevantar.ArchivoXML = value
        End Set
    End Property

    Public WriteOnly Property NombreCXML() As String
        Set(ByVal value As String)
            frmLevantar.NombreCXML = value
        End Set
    End Property

    Public WriteOnly Property ArchivoCXML() As String
        Set(ByVal value As String)
            frmLevantar.ArchivoCXML = value
        End Set
    End Property

    ''' <summary>
    ''' True starts the save (process "E" of frmLevantarPDFyXMLSP); set it after every other property.
    ''' </summary>
    Public WriteOnly Property Actualizar() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                frmLevantar.Proceso = "E"
                frmLevantar.LevantarArchivos()
            End If
        End Set
    End Property

End Class
