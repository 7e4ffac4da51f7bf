''' <summary>
''' Forma de trabajo, sin mostrarse, que graba un producto en segundo plano para clsRegistrarProductoSP: el
''' código de un producto nuevo, o todos sus datos (generales, moneda y observaciones, series y precio
''' sugerido, la fotografía si cambió, existencia en el almacén y, al duplicar, los precios del producto anterior). Quien
''' llama asigna los datos y llama al método; el método espera a que la grabación termine y lanza el error
''' que haya ocurrido (el del código solo lo avisa).
''' </summary>
Public Class frmGrabaEnSP
    Public BaseDeDatos, Servidor, Producto, Nombre, ClaveProdServ, DescClaveProdServ, TipoDeMoneda, Usuario As String
    Public Almacen, ManejaPreSugerido As Integer
    Public KitArmado, ProductoCancelado, ManejaNumDeSerie, CopiarPrecios As Boolean
    Public Contenido, PrecioDeLista, Descuento1, Descuento2, Descuento3, Descuento4, Descuento5, CostoUnitario,
           PorcDeIncremento, FactorDeRedondeo, StockMinimo, StockMaximo, Existencia As Decimal
    Public CodigoAlterno, Presentacion, Medida, Marca, Departamento, Familia, Modelo, Color, Talla, SubProducto,
           Fotografia, ExtFotografia, ProductoS1, ProductoS2, ProductoS3, Observaciones, Proveedor, ProductoAnterior, Anaquel As Object
    Public Fecha As Date

    Private oMantExistencias As New evdeRia.clsMantExistencias
    Private pTerminado As Boolean
    Private pError As Exception

    ''' <summary>
    ''' Un código que no se pudo registrar solo se avisa: la captura sigue y su grabación lo dirá de nuevo.
    ''' </summary>
    Public Sub GrabarCodigoDelProducto()
        Try
            Ejecutar(GrabarCodigoSegundoPlano)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "ERROR AL REGISTRAR EL CODIGO")
        End Try
    End Sub

    Public Sub GrabarProcesoRegistro()
        Ejecutar(GrabarSegundoPlano)
    End Sub

    Public Sub ReGrabarProcesoRegistro()
        Ejecutar(RegrabarSegundoPlano)
    End Sub

    Private Sub Ejecutar(Trabajador As System.ComponentModel.BackgroundWorker)
        pTerminado = False
        pError = Nothing
        Trabajador.RunWorkerAsync()
        Do Until pTerminado
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        If pError IsNot Nothing Then Throw pError
    End Sub

    Private Sub GrabarCodigoSegundoPlano_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles GrabarCodigoSegundoPlano.DoWork
        Revisar(oMantProductos.GrabarCodigoDeProducto(BaseDeDatos, Servidor, Producto))
    End Sub

    Private Sub GrabarSegundoPlano_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles GrabarSegundoPlano.DoWork
        Revisar(oMantProductos.GrabarDatosProducto(BaseDeDatos, Servidor, Producto, Nombre, ClaveProdServ, DescClaveProdServ, CodigoAlterno, KitArmado,
                                                   Presentacion, Contenido, Medida, Marca, Departamento, Familia, Modelo, Color, Talla, SubProducto,
                                                   PrecioDeLista, Descuento1, Descuento2, Descuento3, Descuento4, Descuento5, CostoUnitario))
        GrabarElResto()
    End Sub

    Private Sub RegrabarSegundoPlano_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles RegrabarSegundoPlano.DoWork
        Revisar(oMantProductos.RegrabarDatosProducto(BaseDeDatos, Servidor, Producto, Nombre, ClaveProdServ, DescClaveProdServ, CodigoAlterno, KitArmado,
                                                     Presentacion, Contenido, Medida, Marca, Departamento, Familia, Modelo, Color, Talla, SubProducto,
                                                     PrecioDeLista, Descuento1, Descuento2, Descuento3, Descuento4, Descuento5, CostoUnitario))
        GrabarElResto()
    End Sub

    ''' <summary>
    ''' Lo que se graba igual en un alta y en un cambio, después de los datos generales.
    ''' </summary>
    Private Sub GrabarElResto()
        Revisar(oMantProductos.GrabarDatosProducto2(BaseDeDatos, Servidor, Producto, ProductoS1, ProductoS2, ProductoS3, SubProducto, TipoDeMoneda,
                                                    Observaciones, ProductoCancelado))
        Revisar(oMantProductos.GrabarDatosProducto3(BaseDeDatos, Servidor, Producto, ManejaNumDeSerie, ProductoS1, ProductoS2, ProductoS3,
                                                    IIf(ManejaPreSugerido = 0, DBNull.Value, ManejaPreSugerido = 1), PorcDeIncremento, FactorDeRedondeo,
                                                    Proveedor, Usuario, Format(Fecha, "yyyy-MM-dd")))
        If Fotografia IsNot Nothing Then Revisar(oMantProductos.RegrabarFotografia(BaseDeDatos, Servidor, Producto, Fotografia, ExtFotografia))
        Revisar(oMantExistencias.RegrabarDatosExistencia(BaseDeDatos, Servidor, Almacen, Producto, Anaquel, StockMinimo, StockMaximo, Existencia,
                                                         Usuario, Format(Fecha, "yyyy-MM-dd")))
        If CopiarPrecios Then Revisar(oMantProductos.CopiarPreciosDelProducto(BaseDeDatos, Servidor, Producto, ProductoAnterior))
    End Sub

    ''' <summary>
    ''' Lee el renglón de estado del procedimiento y lanza su error cuando Resultado no es OK.
    ''' </summary>
    Private Sub Revisar(dr As SqlClient.SqlDataReader)
        Try
            If dr.Read() AndAlso dr("Resultado").ToString <> "OK" Then Throw New Exception(dr("Codigo de error").ToString)
        Finally
            dr.Close()
        End Try
    End Sub

    Private Sub Trabajo_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles GrabarCodigoSegundoPlano.RunWorkerCompleted, GrabarSegundoPlano.RunWorkerCompleted, RegrabarSegundoPlano.RunWorkerCompleted
        pError = e.Error
        pTerminado = True
        Me.Hide()
    End Sub
End Class
