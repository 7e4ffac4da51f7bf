''' <summary>
''' Gathers product, database, server, web folder and FTP settings through write-only properties,
''' then copies them all onto a frmInformacionWebSP instance and calls that form's
''' GrabarProcesoRegistro. Nothing is sent until GrabarRegistro is set to True or
''' GrabarProcesoRegistro is called directly, so every other property must be assigned first. Any
''' property left unset is passed on as Nothing, except MostrarPrecio, which defaults to True. The
''' same form instance is reused for every call on this object.
''' </summary>
Public Class clsRegistrarInformacionWeb

    ''' <summary>
    ''' Created once with this object, so repeated registrations go through the same form and
    ''' overwrite its previous values.
    ''' </summary>
    Private frmIWSP As New frmInformacionWebSP

    Private _BaseDeDatos As String = Nothing
    Private _Servidor As String = Nothing
    Private _Producto As String = Nothing
    ''' <summary>
    ''' Fields declared without a type are Object, so whatever the property setters receive is
    ''' stored and forwarded unchanged.
    ''' </summary>
    Private _ArrNImagenes = Nothing
    Private _DescripcionEspecifica = Nothing
    Private _InstructivoPDF = Nothing
    Private _InformacionTecnicaPDF = Nothing
    Private _MostrarPrecio As Boolean = True
    Private _TextoSiNoMostrarPrecio = Nothing
    Private _CarpetaImagenesWeb As String = Nothing
    Private _CarpetaInstructivosPDFWeb As String = Nothing
    Private _CarpetaInformacionTecnicaPDFWeb As String = Nothing
    Private _CarpetaDeVideoWeb As String = Nothing
    Private _PuertoFTPWeb As String = Nothing
    Private _UsuarioFTPWeb As String = Nothing
    Private _PasswordFTPWeb As String = Nothing
    Private _RutaDeImagenesWebLocales = Nothing
    Private _GrabarRegistro As Boolean = False

    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal Value As String)
            _BaseDeDatos = Value
        End Set
    End Property

    Public WriteOnly Property Servidor() As String
        Set(ByVal Value As String)
            _Servidor = Value
        End Set
    End Property

    Public WriteOnly Property Producto() As String
        Set(ByVal Value As String)
            _Producto = Value
        End Set
    End Property


    Public WriteOnly Property ArrNImagenes() As Object
        Set(ByVal Value As Object)
            _ArrNImagenes = Value
        End Set
    End Property

	Public WriteOnly Property DescripcionEspecifica() As String
        Set(ByVal Value As String)
            _DescripcionEspecifica = Value
        End Set
    End Property

	Public WriteOnly Property InstructivoPDF() As String
        Set(ByVal Value As String)
            _InstructivoPDF = Value
        End Set
    End Property


	Public WriteOnly Property InformacionTecnicaPDF() As String
        Set(ByVal Value As String)
            _InformacionTecnicaPDF = Value
        End Set
    End Property


	Public WriteOnly Property MostrarPrecio() As Boolean
        Set(ByVal Value As Boolean)
            _MostrarPrecio = Value
        End Set
    End Property


	Public WriteOnly Property TextoSiNoMostrarPrecio() As Object
        Set(ByVal Value As Object)
            _TextoSiNoMostrarPrecio = Value
        End Set
    End Property

	Public WriteOnly Property CarpetaImagenesWeb() As String
        Set(ByVal Value As String)
            _CarpetaImagenesWeb = Value
        End Set
    End Property

	Public WriteOnly Property CarpetaInstructivosPDFWeb() As String
        Set(ByVal Value As String)
            _CarpetaInstructivosPDFWeb = Value
        End Set
    End Property

	Public WriteOnly Property CarpetaInformacionTecnicaPDFWeb() As String
        Set(ByVal Value As String)
            _CarpetaInformacionTecnicaPDFWeb = Value
        End Set
    End Property


	Public WriteOnly Property CarpetaDeVideoWeb() As String
        Set(ByVal Value As String)
            _CarpetaDeVideoWeb = Value
        End Set
    End Property

	Public WriteOnly Property PuertoFTPWeb() As String
        Set(ByVal Value As String)
            _PuertoFTPWeb = Value
        End Set
    End Property

	Public WriteOnly Property UsuarioFTPWeb() As String
        Set(ByVal Value As String)
            _UsuarioFTPWeb = Value
        End Set
    End Property

	Public WriteOnly Property PasswordFTPWeb() As String
        Set(ByVal Value As String)
            _PasswordFTPWeb = Value
        End Set
    End Property

	Public WriteOnly Property RutaDeImagenesWebLocales() As String
        Set(ByVal Value As String)
            _RutaDeImagenesWebLocales = Value
        End Set
    End Property


    ''' <summary>
    ''' Setting True starts the registration immediately inside the setter, so it must be the last
    ''' property assigned. Setting False only stores the flag.
    ''' </summary>
    Public WriteOnly Property GrabarRegistro() As Boolean
        Set(ByVal Value As Boolean)
            _GrabarRegistro = Value
            If _GrabarRegistro Then
                GrabarProcesoRegistro()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Copies every stored value onto the form before calling it, so the form sees the latest
    ''' settings even when this is called more than once. Unset values overwrite earlier ones with
    ''' Nothing.
    ''' </summary>
    Public Sub GrabarProcesoRegistro()

        With frmIWSP
            .BaseDeDatos = _BaseDeDatos
            .Servidor = _Servidor
            .Producto = _Producto
            .ArrNImagenes = _ArrNImagenes
            .DescripcionEspecifica = _DescripcionEspecifica
            .InstructivoPDF = _InstructivoPDF
            .InformacionTecnicaPDF = _InformacionTecnicaPDF
            .MostrarPrecio = _MostrarPrecio
            .TextoSiNoMostrarPrecio = _TextoSiNoMostrarPrecio
            .CarpetaImagenesWeb = _CarpetaImagenesWeb
            .CarpetaInstructivosPDFWeb = _CarpetaInstructivosPDFWeb
            .CarpetaInformacionTecnicaPDFWeb = _CarpetaInformacionTecnicaPDFWeb
            .CarpetaDeVideoWeb = _CarpetaDeVideoWeb
            .PuertoFTPWeb = _PuertoFTPWeb
            .UsuarioFTPWeb = _UsuarioFTPWeb
            .PasswordFTPWeb = _PasswordFTPWeb
            .RutaDeImagenesWebLocales = _RutaDeImagenesWebLocales
            ' Runs only after all the assignments above, so the form receives the complete set of
            ' values first.
            .GrabarProcesoRegistro()
        End With

    End Sub
End Class
