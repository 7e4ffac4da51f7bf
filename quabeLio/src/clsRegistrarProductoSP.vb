''' <summary>
''' Collects product data through write-only properties and forwards it to one frmGrabaEnSP
''' instance, which carries out the actual saving. Data flows one way: each setter stores its value
''' in a private field, and one of the three save methods copies those fields onto frmGESP and then
''' calls the matching method there. Setting GrabarCodigo, GrabarRegistro or RegrabarRegistro to
''' True runs the matching save at once, so those flags must be assigned after every data property,
''' or the save goes out with defaults. The public save methods can also be called directly with the
''' same effect.
''' </summary>
Public Class clsRegistrarProductoSP

    ' Formas
    Private frmGESP As frmGrabaEnSP


#Region " Procedimiento para Insertar Nuevos Productos "
    ' Grabaremos los Campos en la Forma donde realmente ocurre ya que si mandamos al frmGrabasEnSP
    ' los campos correctos para una Inserción donde el Producto NO Exite y otro para cuando ya exite
    ' el registro, esto tiene que ver con los Campos que se utilizarán para el ordenamiento de los 
    ' registros.
    Private _BaseDeDatos As String = Nothing
    Private _Servidor As String = Nothing
    ''' <summary>
    ''' Typed value fields initialized to Nothing hold their type's default rather than a null, so
    ''' an Almacen that is never set is sent as 0, and an unset Decimal is sent as 0D.
    ''' </summary>
    Private _Almacen As Integer = Nothing
    Private _Producto As String = Nothing
    Private _Nombre As String = Nothing
    Private _ClaveProdServ As String = Nothing
    Private _DescClaveProdServ As String = Nothing
    ''' <summary>
    ''' Fields declared without As are Object, so an unset one is passed on as a real Nothing, and a
    ''' set one keeps whatever runtime type the caller supplied.
    ''' </summary>
    Private _CodigoAlterno = Nothing
    Private _KitArmado As Boolean = Nothing
    Private _Presentacion = Nothing
    Private _Contenido As Decimal = Nothing
    Private _Medida = Nothing
    Private _Marca = Nothing
    Private _Departamento = Nothing
    Private _Familia = Nothing
    Private _Modelo = Nothing
    Private _Color = Nothing
    Private _Talla = Nothing
    Private _SubProducto = Nothing
    Private _PrecioDeLista As Decimal = Nothing
    Private _Descuento1 As Decimal = Nothing
    Private _Descuento2 As Decimal = Nothing
    Private _Descuento3 As Decimal = Nothing
    Private _Descuento4 As Decimal = Nothing
    Private _Descuento5 As Decimal = Nothing
    Private _CostoUnitario As Decimal = Nothing
    Private _Fotografia = Nothing
    Private _ExtFotografia = Nothing
    Private _ProductoS1 = Nothing
    Private _ProductoS2 = Nothing
    Private _ProductoS3 = Nothing
    Private _TipoDeMoneda As String = Nothing
    Private _Observaciones = Nothing
    Private _ProductoCancelado As Boolean = Nothing
    Private _ManejaNumDeSerie As Boolean = Nothing
    Private _ManejaPreSugerido As Integer = Nothing
    Private _PorcDeIncremento As Decimal = Nothing
    Private _FactorDeRedondeo As Decimal = Nothing
    Private _Proveedor = Nothing
    Private _Usuario As String = Nothing
    ''' <summary>
    ''' Nothing for a Date is its minimum value, midnight of 1 January 0001, so an unassigned Fecha
    ''' is sent as that date rather than as an empty value.
    ''' </summary>
    Private _Fecha As Date = Nothing
    Private _CopiarPrecios As Boolean = Nothing
    Private _ProductoAnterior = Nothing
    Private _Anaquel = Nothing
    Private _StockMinimo As Decimal = Nothing
    Private _StockMaximo As Decimal = Nothing
    Private _Existencia As Decimal = Nothing

    ''' <summary>
    ''' These three flags only remember the last value set; nothing reads them after the setter, and
    ''' they are never reset, so assigning True a second time runs the same save again.
    ''' </summary>
    Private _GrabarCodigo As Boolean = Nothing
    Private _GrabarRegistro As Boolean = Nothing
    Private _RegrabarRegistro As Boolean = Nothing

    ''' <summary>
    ''' Every data property is write-only: values cannot be read back from this class and leave it
    ''' only when a save method copies them into frmGESP.
    ''' </summary>
    Public WriteOnly Property BaseDeDatos As String
        Set(value As String)
            _BaseDeDatos = value
        End Set
    End Property
    Public WriteOnly Property Servidor As String
        Set(value As String)
            _Servidor = value
        End Set
    End Property
    Public WriteOnly Property Almacen As Integer
        Set(value As Integer)
            _Almacen = value
        End Set
    End Property
    Public WriteOnly Property Producto As String
        Set(value As String)
            _Producto = value
        End Set
    End Property
    Public WriteOnly Property Nombre As String
        Set(value As String)
            _Nombre = value
        End Set
    End Property
    Public WriteOnly Property ClaveProdServ As String
        Set(value As String)
            _ClaveProdServ = value
        End Set
    End Property
    Public WriteOnly Property DescClaveProdServ As String
        Set(value As String)
            _DescClaveProdServ = value
        End Set
    End Property

    ''' <summary>
    ''' A property without As takes and stores an Object unchanged, so any type conversion is
    ''' deferred until the value is assigned onward to frmGESP.
    ''' </summary>
    Public WriteOnly Property CodigoAlterno
        Set(value)
            _CodigoAlterno = value
        End Set
    End Property
    Public WriteOnly Property KitArmado As Boolean
        Set(value As Boolean)
            _KitArmado = value
        End Set
    End Property
    Public WriteOnly Property Presentacion
        Set(value)
            _Presentacion = value
        End Set
    End Property
    Public WriteOnly Property Contenido As Decimal
        Set(value As Decimal)
            _Contenido = value
        End Set
    End Property
    Public WriteOnly Property Medida
        Set(value)
            _Medida = value
        End Set
    End Property
    Public WriteOnly Property Marca
        Set(value)
            _Marca = value
        End Set
    End Property
    Public WriteOnly Property Departamento
        Set(value)
            _Departamento = value
        End Set
    End Property
    Public WriteOnly Property Familia
        Set(value)
            _Familia = value
        End Set
    End Property
    Public WriteOnly Property Modelo
        Set(value)
            _Modelo = value
        End Set
    End Property
    Public WriteOnly Property Color
        Set(value)
            _Color = value
        End Set
    End Property
    Public WriteOnly Property Talla
        Set(value)
            _Talla = value
        End Set
    End Property
    Public WriteOnly Property SubProducto
        Set(value)
            _SubProducto = value
        End Set
    End Property
    Public WriteOnly Property PrecioDeLista As Decimal
        Set(value As Decimal)
            _PrecioDeLista = value
        End Set
    End Property
    Public WriteOnly Property Descuento1 As Decimal
        Set(value As Decimal)
            _Descuento1 = value
        End Set
    End Property
    Public WriteOnly Property Descuento2 As Decimal
        Set(value As Decimal)
            _Descuento2 = value
        End Set
    End Property
    Public WriteOnly Property Descuento3 As Decimal
        Set(value As Decimal)
            _Descuento3 = value
        End Set
    End Property
    Public WriteOnly Property Descuento4 As Decimal
        Set(value As Decimal)
            _Descuento4 = value
        End Set
    End Property
    Public WriteOnly Property Descuento5 As Decimal
        Set(value As Decimal)
            _Descuento5 = value
        End Set
    End Property
    Public WriteOnly Property CostoUnitario As Decimal
        Set(value As Decimal)
            _CostoUnitario = value
        End Set
    End Property
    Public WriteOnly Property Fotografia
        Set(value)
            _Fotografia = value
        End Set
    End Property
    Public WriteOnly Property ExtFotografia
        Set(value)
            _ExtFotografia = value
        End Set
    End Property
    Public WriteOnly Property ProductoS1
        Set(value)
            _ProductoS1 = value
        End Set
    End Property
    Public WriteOnly Property ProductoS2
        Set(value)
            _ProductoS2 = value
        End Set
    End Property
    Public WriteOnly Property ProductoS3
        Set(value)
            _ProductoS3 = value
        End Set
    End Property
    Public WriteOnly Property TipoDeMoneda As String
        Set(value As String)
            _TipoDeMoneda = value
        End Set
    End Property
    Public WriteOnly Property Observaciones
        Set(value)
            _Observaciones = value
        End Set
    End Property
    Public WriteOnly Property ProductoCancelado As Boolean
        Set(value As Boolean)
            _ProductoCancelado = value
        End Set
    End Property
    Public WriteOnly Property ManejaNumDeSerie As Boolean
        Set(value As Boolean)
            _ManejaNumDeSerie = value
        End Set
    End Property
    Public WriteOnly Property ManejaPreSugerido As Integer
        Set(value As Integer)
            _ManejaPreSugerido = value
        End Set
    End Property
    Public WriteOnly Property PorcDeIncremento As Decimal
        Set(value As Decimal)
            _PorcDeIncremento = value
        End Set
    End Property
    Public WriteOnly Property FactorDeRedondeo As Decimal
        Set(value As Decimal)
            _FactorDeRedondeo = value
        End Set
    End Property
    Public WriteOnly Property Proveedor
        Set(value)
            _Proveedor = value
        End Set
    End Property
    Public WriteOnly Property Usuario As String
        Set(value As String)
            _Usuario = value
        End Set
    End Property
    Public WriteOnly Property Fecha As Date
        Set(value As Date)
            _Fecha = value
        End Set
    End Property
    Public WriteOnly Property CopiarPrecios As Boolean
        Set(value As Boolean)
            _CopiarPrecios = value
        End Set
    End Property
    Public WriteOnly Property ProductoAnterior
        Set(value)
            _ProductoAnterior = value
        End Set
    End Property
    Public WriteOnly Property Anaquel
        Set(value)
            _Anaquel = value
        End Set
    End Property
    Public WriteOnly Property StockMinimo As Decimal
        Set(value As Decimal)
            _StockMinimo = value
        End Set
    End Property
    Public WriteOnly Property StockMaximo As Decimal
        Set(value As Decimal)
            _StockMaximo = value
        End Set
    End Property
    Public WriteOnly Property Existencia As Decimal
        Set(value As Decimal)
            _Existencia = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this to True immediately saves the product code from the values stored at that
    ''' moment, so BaseDeDatos, Servidor, Almacen and Producto must be assigned first; False only
    ''' records the flag and does nothing else.
    ''' </summary>
    Public WriteOnly Property GrabarCodigo As Boolean
        Set(value As Boolean)
            _GrabarCodigo = value


            If _GrabarCodigo Then
                GrabarCodigoDelProducto()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting this to True runs GrabarProcesoRegistro right away with every stored field, so it
    ''' has to be the last assignment, after all the data properties; any property set later is not
    ''' included in this save.
    ''' </summary>
    Public WriteOnly Property GrabarRegistro As Boolean
        Set(value As Boolean)
            _GrabarRegistro = value


            If _GrabarRegistro Then
                GrabarProcesoRegistro()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as GrabarRegistro but ends in RegrabarProcesoRegistro; nothing here catches
    ''' exceptions, so a failure inside the save propagates out of this setter to the code doing the
    ''' assignment.
    ''' </summary>
    Public WriteOnly Property RegrabarRegistro As Boolean
        Set(value As Boolean)
            _RegrabarRegistro = value


            If _RegrabarRegistro Then
                RegrabarProcesoRegistro()
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Sends only the connection values, warehouse and product before calling frmGESP, so this save
    ''' does not depend on any of the other stored fields having been set.
    ''' </summary>
    Public Sub GrabarCodigoDelProducto()
        With frmGESP
            .BaseDeDatos = _BaseDeDatos
            .Servidor = _Servidor
            .Almacen = _Almacen
            .Producto = _Producto
            .GrabarCodigoDelProducto()
        End With
    End Sub

    '05 sep 2021
    '  - Agregué el campo _ClaveProdServ 
    '    para que se esté actualizando el campo Clave Producto Servicio del SAT.
    Public Sub GrabarProcesoRegistro()
        ' All stored fields are copied before the call, so a field the caller never set goes over
        ' as Nothing or its type's default rather than being skipped.
        With frmGESP
            .BaseDeDatos = _BaseDeDatos
            .Servidor = _Servidor
            .Almacen = _Almacen
            .Producto = _Producto
            .Nombre = _Nombre
            .ClaveProdServ = _ClaveProdServ
            .DescClaveProdServ = _DescClaveProdServ
            .CodigoAlterno = _CodigoAlterno
            .KitArmado = _KitArmado
            .Presentacion = _Presentacion
            .Contenido = _Contenido
            .Medida = _Medida
            .Marca = _Marca
            .Departamento = _Departamento
            .Familia = _Familia
            .Modelo = _Modelo
            .Color = _Color
            .Talla = _Talla
            .SubProducto = _SubProducto
            .PrecioDeLista = _PrecioDeLista
            .Descuento1 = _Descuento1
            .Descuento2 = _Descuento2
            .Descuento3 = _Descuento3
            .Descuento4 = _Descuento4
            .Descuento5 = _Descuento5
            .CostoUnitario = _CostoUnitario
            .Fotografia = _Fotografia
            .ExtFotografia = _ExtFotografia
            .ProductoS1 = _ProductoS1
            .ProductoS2 = _ProductoS2
            .ProductoS3 = _ProductoS3
            .TipoDeMoneda = _TipoDeMoneda
            .Observaciones = _Observaciones
            .ProductoCancelado = _ProductoCancelado
            .ManejaNumDeSerie = _ManejaNumDeSerie
            .ManejaPreSugerido = _ManejaPreSugerido
            .PorcDeIncremento = _PorcDeIncremento
            .FactorDeRedondeo = _FactorDeRedondeo
            .Proveedor = _Proveedor
            .Usuario = _Usuario
            .Fecha = _Fecha
            .CopiarPrecios = _CopiarPrecios
            .ProductoAnterior = _ProductoAnterior
            .Anaquel = _Anaquel
            .StockMinimo = _StockMinimo
            .StockMaximo = _StockMaximo
            .Existencia = _Existencia

            ' The call must stay after every assignment above; moved earlier, frmGESP would run
            ' with the values left from the previous copy or with its own initial ones.
            .GrabarProcesoRegistro()
        End With
    End Sub

    '05 sep 2021
    '  - Agregué el campo _ClaveProdServ 
    '    para que se esté actualizando el campo Clave Producto Servicio del SAT.
    Public Sub RegrabarProcesoRegistro()
        ' The copy list is identical to the one in GrabarProcesoRegistro, so a new field has to be
        ' added to both methods or one of the two save paths will not send it.
        With frmGESP
            .BaseDeDatos = _BaseDeDatos
            .Servidor = _Servidor
            .Almacen = _Almacen
            .Producto = _Producto
            .Nombre = _Nombre
            .ClaveProdServ = _ClaveProdServ
            .DescClaveProdServ = _DescClaveProdServ
            .CodigoAlterno = _CodigoAlterno
            .KitArmado = _KitArmado
            .Presentacion = _Presentacion
            .Contenido = _Contenido
            .Medida = _Medida
            .Marca = _Marca
            .Departamento = _Departamento
            .Familia = _Familia
            .Modelo = _Modelo
            .Color = _Color
            .Talla = _Talla
            .SubProducto = _SubProducto
            .PrecioDeLista = _PrecioDeLista
            .Descuento1 = _Descuento1
            .Descuento2 = _Descuento2
            .Descuento3 = _Descuento3
            .Descuento4 = _Descuento4
            .Descuento5 = _Descuento5
            .CostoUnitario = _CostoUnitario
            .Fotografia = _Fotografia
            .ExtFotografia = _ExtFotografia
            .ProductoS1 = _ProductoS1
            .ProductoS2 = _ProductoS2
            .ProductoS3 = _ProductoS3
            .TipoDeMoneda = _TipoDeMoneda
            .Observaciones = _Observaciones
            .ProductoCancelado = _ProductoCancelado
            .ManejaNumDeSerie = _ManejaNumDeSerie
            .ManejaPreSugerido = _ManejaPreSugerido
            .PorcDeIncremento = _PorcDeIncremento
            .FactorDeRedondeo = _FactorDeRedondeo
            .Proveedor = _Proveedor
            .Usuario = _Usuario
            .Fecha = _Fecha
            .CopiarPrecios = _CopiarPrecios
            .ProductoAnterior = _ProductoAnterior
            .Anaquel = _Anaquel
            .StockMinimo = _StockMinimo
            .StockMaximo = _StockMaximo
            .Existencia = _Existencia

            ' This call on frmGESP is the only step that differs from GrabarProcesoRegistro.
            .ReGrabarProcesoRegistro()
        End With
    End Sub

    Public Sub New()
        ' One frmGrabaEnSP is created per instance and reused by all three save methods, so every
        ' later save on this object goes to the same frmGESP.
        frmGESP = New frmGrabaEnSP()
    End Sub

End Class
