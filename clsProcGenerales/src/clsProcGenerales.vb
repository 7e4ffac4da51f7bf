''' <summary>
''' Procedimientos generales que comparten las partes del sistema: valores para parámetros de SQL,
''' filtros de teclas, formato de cajas de texto, llenado de combos con sus arreglos de llaves,
''' archivos de texto, imágenes y cálculos de precios.
''' </summary>
Public Class clsProcGenerales

#Region "VALORES PARA PARAMETROS"
    ''' <summary>
    ''' Valor de texto para un parámetro: Nothing, DBNull o texto vacío se vuelven DBNull si PermiteNulos, o "" si no.
    ''' </summary>
    Public Function ValidaNulosCampoA(ByVal Valor As Object, ByVal PermiteNulos As Boolean) As Object
        If EsNulo(Valor) Then
            If PermiteNulos Then Return DBNull.Value
            Return ""
        End If
        Return Valor
    End Function

    ''' <summary>
    ''' Valor numérico para un parámetro: Nothing, DBNull o texto vacío se vuelven DBNull si PermiteNulos, o 0 si no.
    ''' </summary>
    Public Function ValidaNulosCampoN(ByVal Valor As Object, ByVal PermiteNulos As Boolean) As Object
        If EsNulo(Valor) Then
            If PermiteNulos Then Return DBNull.Value
            Return 0
        End If
        Return Valor
    End Function

    Private Function EsNulo(ByVal Valor As Object) As Boolean
        If Valor Is Nothing OrElse IsDBNull(Valor) Then Return True
        If TypeOf Valor Is String Then Return Trim(CStr(Valor)) = ""
        Return False
    End Function

    Public Function ConvierteADouble(ByVal Valor As Object) As Double
        If EsNulo(Valor) OrElse Not IsNumeric(Valor) Then Return 0
        Return CDbl(Valor)
    End Function

    Private Function ADecimal(ByVal Valor As Object) As Decimal
        If EsNulo(Valor) OrElse Not IsNumeric(Valor) Then Return 0
        Return CDec(Valor)
    End Function
#End Region

#Region "TECLAS PERMITIDAS"
    ' Cada filtro devuelve el mismo código de tecla si se acepta, o 0 si se rechaza.
    Private Const TeclaRetroceso As Short = 8
    Private Const TeclaEspacio As Short = 32

    ''' <summary>
    ''' Dígitos y retroceso; con PermitePunto también el punto decimal.
    ''' </summary>
    Public Function SoloNumeros(ByVal KeyAscii As Short, ByVal PermitePunto As Boolean) As Short
        If EsDigito(KeyAscii) OrElse KeyAscii = TeclaRetroceso Then Return KeyAscii
        If PermitePunto AndAlso KeyAscii = Asc(".") Then Return KeyAscii
        Return 0
    End Function

    ''' <summary>
    ''' Letras (con Ñ y vocales acentuadas) y dígitos; los signos, el retroceso y el espacio según cada bandera.
    ''' </summary>
    Public Function SoloLetrasYNumeros(ByVal KeyAscii As Short, ByVal PermiteSignos As Boolean,
                                       ByVal PermiteRetroceso As Boolean, ByVal PermiteEspacio As Boolean) As Short
        If EsLetra(KeyAscii) OrElse EsDigito(KeyAscii) Then Return KeyAscii
        If PermiteRetroceso AndAlso KeyAscii = TeclaRetroceso Then Return KeyAscii
        If PermiteEspacio AndAlso KeyAscii = TeclaEspacio Then Return KeyAscii
        If PermiteSignos AndAlso EsSigno(KeyAscii) Then Return KeyAscii
        Return 0
    End Function

    ''' <summary>
    ''' Como SoloLetrasYNumeros, y además el guion separador y el &amp; que lleva un RFC (XXXX-999999-XXX).
    ''' </summary>
    Public Function LetrasYNumerosRFC(ByVal KeyAscii As Short, ByVal PermiteSignos As Boolean,
                                      ByVal PermiteRetroceso As Boolean, ByVal PermiteEspacio As Boolean) As Short
        If KeyAscii = Asc("-") OrElse KeyAscii = Asc("&") Then Return KeyAscii
        Return SoloLetrasYNumeros(KeyAscii, PermiteSignos, PermiteRetroceso, PermiteEspacio)
    End Function

    Private Function EsDigito(ByVal KeyAscii As Short) As Boolean
        Return KeyAscii >= Asc("0") AndAlso KeyAscii <= Asc("9")
    End Function

    Private Function EsLetra(ByVal KeyAscii As Short) As Boolean
        ' Códigos de página Windows-1252, los que devuelve Asc: Ñ ñ Á É Í Ó Ú Ü á é í ó ú ü.
        Select Case KeyAscii
            Case Asc("A") To Asc("Z"), Asc("a") To Asc("z")
                Return True
            Case 209, 241, 193, 201, 205, 211, 218, 220, 225, 233, 237, 243, 250, 252
                Return True
        End Select
        Return False
    End Function

    Private Function EsSigno(ByVal KeyAscii As Short) As Boolean
        Return KeyAscii > TeclaEspacio AndAlso KeyAscii < 127 AndAlso Not EsLetra(KeyAscii) AndAlso Not EsDigito(KeyAscii)
    End Function
#End Region

#Region "OBJETOS EN PANTALLA"
    Public Sub PintaFondoDelObjeto(ByVal Objeto As Object, ByVal Color As Color)
        Objeto.BackColor = Color
    End Sub

    Public Sub SeleccionaElTexto(ByVal Objeto As Object)
        Objeto.SelectAll()
    End Sub

    ''' <summary>
    ''' Un texto vacío se vuelve "0", seleccionado para que lo que se escriba lo reemplace.
    ''' </summary>
    Public Sub ValidaQueElTextoNoQuedeVacio(ByVal Objeto As Object)
        If Trim(Objeto.Text) = "" Then
            Objeto.Text = "0"
            If TypeOf Objeto Is TextBoxBase Then DirectCast(Objeto, TextBoxBase).SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Muestra Texto como importe, por ejemplo "1500" como "1,500.00"; un texto no numérico queda en "0.00".
    ''' </summary>
    Public Sub AplicaFormatoDeMoneda(ByVal Objeto As Object, ByVal Texto As Object)
        Objeto.Text = Format(ADecimal(Texto), "###,###,##0.00")
    End Sub

    ''' <summary>
    ''' Escribe el RFC en mayúsculas con el formato XXXX-999999-XXX (XXX-999999-XXX para persona moral).
    ''' Texto puede ser el texto o el mismo control.
    ''' </summary>
    Public Sub AplicaFormatoRFC(ByVal Objeto As Object, ByVal Texto As Object)
        Dim RFC As String
        If TypeOf Texto Is Control Then RFC = DirectCast(Texto, Control).Text Else RFC = CStr(Texto)
        RFC = UCase(Trim(RFC))
        Dim Clave As String = Replace(Replace(RFC, "-", ""), " ", "")
        If Len(Clave) = 12 OrElse Len(Clave) = 13 Then
            RFC = Left(Clave, Len(Clave) - 9) & "-" & Mid(Clave, Len(Clave) - 8, 6) & "-" & Right(Clave, 3)
        End If
        Objeto.Text = RFC
    End Sub
#End Region

#Region "LLENADO DE COMBOS"
    ' Los combos (ComboBox o C1Combo) se llenan por sus Items, en el orden de los datos, y cada arreglo
    ' de llaves queda paralelo a ellos: Llaves(Combo.SelectedIndex) es la llave del renglón elegido.

    ''' <summary>
    ''' Llena el combo con CampoDescripcion y Llaves con CampoLlave; si se da CampoLlave2, Llaves2 recibe esa columna.
    ''' </summary>
    Public Sub LlenarCombo(Of T)(ByVal Combo As Object, ByRef Llaves() As T, ByVal Datos As IDataReader,
                                 ByVal CampoLlave As String, ByVal CampoDescripcion As String,
                                 Optional ByRef Llaves2() As T = Nothing, Optional ByVal CampoLlave2 As String = Nothing)
        Dim Renglones As List(Of Object()) = LeerRenglones(Datos, CampoDescripcion, CampoLlave, CampoLlave2)
        LlenarItems(Combo, Renglones)
        Llaves = Columna(Of T)(Renglones, 1)
        If Not String.IsNullOrEmpty(CampoLlave2) Then Llaves2 = Columna(Of T)(Renglones, 2)
    End Sub

    ''' <summary>
    ''' Para un arreglo que llega como Object: conserva el tipo de sus elementos, o toma el de la columna si llega vacío.
    ''' </summary>
    Public Sub LlenarCombo(ByVal Combo As Object, ByRef Llaves As Object, ByVal Datos As IDataReader,
                           ByVal CampoLlave As String, ByVal CampoDescripcion As String)
        Dim Tipo As Type
        If TypeOf Llaves Is Array Then
            Tipo = Llaves.GetType.GetElementType
        Else
            Tipo = Datos.GetFieldType(Datos.GetOrdinal(CampoLlave))
        End If
        Dim Renglones As List(Of Object()) = LeerRenglones(Datos, CampoDescripcion, CampoLlave)
        LlenarItems(Combo, Renglones)
        Dim Arreglo As Array = Array.CreateInstance(Tipo, Renglones.Count)
        For i As Integer = 0 To Renglones.Count - 1
            If Not IsDBNull(Renglones(i)(1)) Then Arreglo.SetValue(Convert.ChangeType(Renglones(i)(1), Tipo), i)
        Next
        Llaves = Arreglo
    End Sub

    Public Sub LlenarComboArrayA(Of T)(ByVal Combo As Object, ByRef Llaves() As T, ByVal Datos As IDataReader,
                                       ByVal CampoLlave As String, ByVal CampoDescripcion As String)
        LlenarCombo(Combo, Llaves, Datos, CampoLlave, CampoDescripcion)
    End Sub

    Public Sub LlenarComboLlaveAlfabetica(Of T)(ByVal Combo As Object, ByRef Llaves() As T, ByVal Datos As IDataReader,
                                                ByVal CampoLlave As String, ByVal CampoDescripcion As String)
        LlenarCombo(Combo, Llaves, Datos, CampoLlave, CampoDescripcion)
    End Sub

    ''' <summary>
    ''' Además marca en Predeterminados el renglón que trae CampoPredeterminado verdadero.
    ''' </summary>
    Public Sub LlenarComboLlaveAlfabetica(Of T)(ByVal Combo As Object, ByRef Llaves() As T, ByRef Predeterminados() As Boolean,
                                                ByVal Datos As IDataReader, ByVal CampoLlave As String,
                                                ByVal CampoDescripcion As String, ByVal CampoPredeterminado As String)
        Dim Renglones As List(Of Object()) = LeerRenglones(Datos, CampoDescripcion, CampoLlave, CampoPredeterminado)
        LlenarItems(Combo, Renglones)
        Llaves = Columna(Of T)(Renglones, 1)
        Predeterminados = Columna(Of Boolean)(Renglones, 2)
    End Sub

    ''' <summary>
    ''' Además guarda en ValoresDeCompra el tipo de cambio de compra (columna ValorDeCompra) de cada moneda.
    ''' </summary>
    Public Sub LlenarComboTipoDeMonedaDocumentos(Of T, TV)(ByVal Combo As Object, ByRef Llaves() As T, ByRef ValoresDeCompra() As TV,
                                                           ByVal Datos As IDataReader, ByVal CampoLlave As String,
                                                           ByVal CampoDescripcion As String)
        Dim Renglones As List(Of Object()) = LeerRenglones(Datos, CampoDescripcion, CampoLlave, "ValorDeCompra")
        LlenarItems(Combo, Renglones)
        Llaves = Columna(Of T)(Renglones, 1)
        ValoresDeCompra = Columna(Of TV)(Renglones, 2)
    End Sub

    ''' <summary>
    ''' Formas de pago con las columnas del catálogo c_FormaPago que usa el complemento de pagos.
    ''' </summary>
    Public Sub LlenarComboFormaDePago(ByVal Combo As Object, ByRef FormasDePago() As String, ByRef Bancarizado() As Integer,
                                      ByRef NumeroDeOperacion() As String, ByRef REMCtaOrd() As String, ByRef CtaOrd() As String,
                                      ByRef PatCtaOrd() As String, ByRef REMCtaBen() As String, ByRef CtaBen() As String,
                                      ByRef PatCtaBen() As String, ByRef TipoCadenaPago() As String,
                                      ByRef NomBcoEmiCtaOrdExt() As String, ByRef Terminacion() As String,
                                      ByVal Datos As IDataReader, ByVal CampoLlave As String, ByVal CampoDescripcion As String)
        Dim Renglones As List(Of Object()) = LeerRenglones(Datos, CampoDescripcion, CampoLlave, "Bancarizado", "NumeroDeOperacion",
                                                           "REMCtaOrd", "CtaOrd", "PatCtaOrd", "REMCtaBen", "CtaBen", "PatCtaBen",
                                                           "TipoCadenaPago", "NomBcoEmiCtaOrdExt", "Terminacion")
        LlenarItems(Combo, Renglones)
        FormasDePago = Columna(Of String)(Renglones, 1)
        Bancarizado = Columna(Of Integer)(Renglones, 2)
        NumeroDeOperacion = Columna(Of String)(Renglones, 3)
        REMCtaOrd = Columna(Of String)(Renglones, 4)
        CtaOrd = Columna(Of String)(Renglones, 5)
        PatCtaOrd = Columna(Of String)(Renglones, 6)
        REMCtaBen = Columna(Of String)(Renglones, 7)
        CtaBen = Columna(Of String)(Renglones, 8)
        PatCtaBen = Columna(Of String)(Renglones, 9)
        TipoCadenaPago = Columna(Of String)(Renglones, 10)
        NomBcoEmiCtaOrdExt = Columna(Of String)(Renglones, 11)
        Terminacion = Columna(Of String)(Renglones, 12)
    End Sub

    Public Sub LlenarComboDS(Of T)(ByVal Combo As Object, ByRef Llaves() As T, ByVal Datos As DataSet, ByVal Tabla As String,
                                   ByVal CampoLlave As String, ByVal CampoDescripcion As String)
        Dim Renglones As List(Of Object()) = LeerRenglones(Datos.Tables(Tabla), CampoDescripcion, CampoLlave)
        LlenarItems(Combo, Renglones)
        Llaves = Columna(Of T)(Renglones, 1)
    End Sub

    ''' <summary>
    ''' Sin arreglo: el combo se enlaza a la tabla, y SelectedValue da la llave del renglón elegido.
    ''' </summary>
    Public Sub LlenarComboDS(ByVal Combo As Object, ByVal Datos As DataSet, ByVal Tabla As String,
                             ByVal CampoLlave As String, ByVal CampoDescripcion As String)
        Combo.DataSource = Nothing
        Combo.DisplayMember = CampoDescripcion
        Combo.ValueMember = CampoLlave
        Combo.DataSource = Datos.Tables(Tabla)
    End Sub

    Public Sub LlenarComboLlaveAlfabeticaDS(Of T)(ByVal Combo As Object, ByRef Llaves() As T, ByVal Datos As DataSet, ByVal Tabla As String,
                                                  ByVal CampoLlave As String, ByVal CampoDescripcion As String)
        LlenarComboDS(Combo, Llaves, Datos, Tabla, CampoLlave, CampoDescripcion)
    End Sub

    ''' <summary>
    ''' Además marca en Predeterminados el renglón que trae la columna Predeterminado verdadera.
    ''' </summary>
    Public Sub LlenarComboLlaveAlfabeticaDS(Of T)(ByVal Combo As Object, ByRef Llaves() As T, ByRef Predeterminados() As Boolean,
                                                  ByVal Datos As DataSet, ByVal Tabla As String,
                                                  ByVal CampoLlave As String, ByVal CampoDescripcion As String)
        Dim Renglones As List(Of Object()) = LeerRenglones(Datos.Tables(Tabla), CampoDescripcion, CampoLlave, "Predeterminado")
        LlenarItems(Combo, Renglones)
        Llaves = Columna(Of T)(Renglones, 1)
        Predeterminados = Columna(Of Boolean)(Renglones, 2)
    End Sub

    ''' <summary>
    ''' Posición de Valor en el arreglo de llaves de un combo, para asignarla a SelectedIndex; -1 si no está.
    ''' Numerico compara como número, si no como texto sin espacios ni distinción de mayúsculas.
    ''' </summary>
    Public Function BuscaDescripcionDeCombo(ByVal Llaves As Object, ByVal Valor As Object, ByVal Numerico As Boolean) As Integer
        If Not TypeOf Llaves Is Array OrElse EsNulo(Valor) Then Return -1
        Dim Arreglo As Array = DirectCast(Llaves, Array)
        For i As Integer = 0 To Arreglo.Length - 1
            Dim Llave As Object = Arreglo.GetValue(i)
            If EsNulo(Llave) Then Continue For
            If Numerico Then
                If IsNumeric(Llave) AndAlso IsNumeric(Valor) AndAlso CDec(Llave) = CDec(Valor) Then Return i
            ElseIf String.Equals(Trim(CStr(Llave)), Trim(CStr(Valor)), StringComparison.OrdinalIgnoreCase) Then
                Return i
            End If
        Next
        Return -1
    End Function

    ' Cada renglón: la descripción en la posición 0 y las columnas pedidas después.
    Private Function LeerRenglones(ByVal Datos As IDataReader, ByVal ParamArray Campos() As String) As List(Of Object())
        Dim Renglones As New List(Of Object())
        Do While Datos.Read
            Dim Renglon(Campos.Length - 1) As Object
            For c As Integer = 0 To Campos.Length - 1
                If Not String.IsNullOrEmpty(Campos(c)) Then Renglon(c) = Datos(Campos(c))
            Next
            Renglones.Add(Renglon)
        Loop
        Return Renglones
    End Function

    Private Function LeerRenglones(ByVal Tabla As DataTable, ByVal ParamArray Campos() As String) As List(Of Object())
        Dim Renglones As New List(Of Object())
        For Each Fila As DataRow In Tabla.Rows
            Dim Renglon(Campos.Length - 1) As Object
            For c As Integer = 0 To Campos.Length - 1
                Renglon(c) = Fila(Campos(c))
            Next
            Renglones.Add(Renglon)
        Next
        Return Renglones
    End Function

    Private Sub LlenarItems(ByVal Combo As Object, ByVal Renglones As List(Of Object()))
        Combo.Items.Clear()
        For Each Renglon As Object() In Renglones
            Combo.Items.Add(Trim(Renglon(0) & ""))
        Next
    End Sub

    Private Function Columna(Of T)(ByVal Renglones As List(Of Object()), ByVal Posicion As Integer) As T()
        Dim Arreglo(Renglones.Count - 1) As T
        For i As Integer = 0 To Renglones.Count - 1
            Dim Valor As Object = Renglones(i)(Posicion)
            If Not EsNulo(Valor) Then Arreglo(i) = CType(Valor, T)
        Next
        Return Arreglo
    End Function
#End Region

#Region "ARCHIVOS DE TEXTO Y PROCESOS"
    ''' <summary>
    ''' Crea (o reemplaza) el archivo Ruta y deja Escritor listo para escribir en él.
    ''' </summary>
    Public Sub AbrirArchivoDeTextoEscritura(ByRef Escritor As StreamWriter, ByVal Ruta As String)
        Escritor = New StreamWriter(Ruta, False)
    End Sub

    Public Sub EscribirLineaDeTexto(ByVal Escritor As StreamWriter, ByVal Linea As String)
        Escritor.WriteLine(Linea)
    End Sub

    Public Sub CerrarArchivoDeTextoEscritura(ByVal Escritor As StreamWriter)
        Escritor.Close()
    End Sub

    ''' <summary>
    ''' Ejecuta Archivo en la carpeta Carpeta, sin ventana, y espera a que termine. Devuelve su código de
    ''' salida, o el código del error del sistema si no se pudo iniciar; 0 es éxito. Un archivo .bat lo corre el
    ''' intérprete de órdenes que está junto al programa (stubs/cmd), como en Windows lo hace cmd.exe.
    ''' </summary>
    Public Function EjecutarShell(ByVal Archivo As String, ByVal Argumentos As String, ByVal Carpeta As String) As Integer
        If Archivo.EndsWith(".bat", StringComparison.OrdinalIgnoreCase) Then Argumentos = "/c """ & Archivo & """ " & Argumentos : Archivo = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cmd.exe")
        Dim Inicio As New ProcessStartInfo(Archivo, Argumentos)
        ' Mono cambia a la carpeta tal cual, sin leer "\" como separador: la carpeta que da el selector termina en "\".
        Inicio.WorkingDirectory = Carpeta.Replace("\"c, Path.DirectorySeparatorChar)
        Inicio.UseShellExecute = False
        Inicio.CreateNoWindow = True
        Try
            Using Proceso As Process = Process.Start(Inicio)
                Proceso.WaitForExit()
                Return Proceso.ExitCode
            End Using
        Catch ex As System.ComponentModel.Win32Exception
            Return ex.NativeErrorCode
        End Try
    End Function
#End Region

#Region "IMAGENES"
    ''' <summary>
    ''' Imagen guardada en una columna binaria; Nothing si no hay datos.
    ''' </summary>
    Public Function Bytes2Image(ByVal Bytes As Object) As Image
        If EsNulo(Bytes) Then Return Nothing
        Return Image.FromStream(New MemoryStream(DirectCast(Bytes, Byte())))
    End Function

    ''' <summary>
    ''' Bytes (mapa de bits) de la imagen de la caja, o DBNull si no tiene imagen, para guardarla en la base.
    ''' </summary>
    Public Function Image2Bytes(ByVal PB As PictureBox) As Object
        If PB Is Nothing OrElse PB.Image Is Nothing Then Return DBNull.Value
        Using M As New MemoryStream, B As New Bitmap(PB.Image)
            B.Save(M, Imaging.ImageFormat.Bmp)
            Return M.ToArray
        End Using
    End Function

    ''' <summary>
    ''' Carga la imagen del archivo reducida, con sus proporciones, para caber en Ancho x Alto (una más
    ''' chica queda de su tamaño). Ancho y Alto regresan con el tamaño de la imagen devuelta.
    ''' </summary>
    Public Function CargarImagen(ByVal Ruta As String, ByRef Ancho As Integer, ByRef Alto As Integer) As Image
        Dim Original As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(Ruta)))
        Dim Factor As Double = Math.Min(Ancho / Original.Width, Alto / Original.Height)
        If Original.Width < Ancho AndAlso Original.Height < Alto Then Factor = 1
        Ancho = CInt(Original.Width * Factor)
        Alto = CInt(Original.Height * Factor)
        Return New Bitmap(Original, Ancho, Alto)
    End Function
#End Region

#Region "PRECIOS"
    ''' <summary>
    ''' Porcentaje de utilidad del precio sobre el costo: costo 80 y precio 100 dan 25. Un costo de 0 o menos da 0.
    ''' </summary>
    Public Function CalcularPorcentajeDeUtilidad(ByVal CostoUnitario As Object, ByVal PrecioFinal As Object) As Decimal
        Dim Costo As Decimal = ADecimal(CostoUnitario)
        If Costo <= 0 Then Return 0
        Return Math.Round((ADecimal(PrecioFinal) * 100) / Costo, 6) - 100
    End Function

    ''' <summary>
    ''' Precio con el descuento aplicado: 200 con 15 por ciento da 170. Un porcentaje de 0 o menos deja el precio.
    ''' </summary>
    Public Function PrecioMenosDescuento(ByVal PrecioBase As Object, ByVal PorcDescuento As Object) As Decimal
        Dim Precio As Decimal = ADecimal(PrecioBase)
        Dim Porcentaje As Decimal = ADecimal(PorcDescuento)
        If Porcentaje <= 0 Then Return Precio
        Return Math.Round(Precio - (Precio * (Porcentaje / 100)), 6)
    End Function
#End Region

End Class
