''' <summary>
''' Stores the PDF, XML and extra XML of an invoice, keyed by store, register, operation and
''' sequence. Set the properties, then Actualizar = True; frmLevantarPDFyXMLSP reads the files and
''' saves them in the background.
''' </summary>
Public Class clsLevantaPDFyXML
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

    Public WriteOnly Property Almacen() As Integer
        Set(ByVal value As Integer)
            frmLevantar.Almacen = value
        End Set
    End Property

    Public WriteOnly Property Caja() As Integer
        Set(ByVal value As Integer)
            frmLevantar.Caja = value
        End Set
    End Property

    Public WriteOnly Property Operacion() As Long
        Set(ByVal value As Long)
            frmLevantar.Operacion = value
        End Set
    End Property

    Public WriteOnly Property Consecutivo() As Integer
        Set(ByVal value As Integer)
            frmLevantar.Consecutivo = value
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
    ''' True starts the save (process "I" of frmLevantarPDFyXMLSP); set it after every other property.
    ''' </summary>
    Public WriteOnly Property Actualizar() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                frmLevantar.Proceso = "I"
                frmLevantar.LevantarArchivos()
            End If
        End Set
    End Property

End Class
