Imports Microsoft.VisualBasic
Imports System
Imports clsProcGenerales

Module mdlDefinicionesGlobales
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales
    ''' <summary>
    ''' Shared across the whole application, so these routines only ever act on the one capture form
    ''' fCP currently points to.
    ''' </summary>
    Public fCP As frmCapturaLDP
    Public fCPrecios As frmCapturarPrecios
    Public _Servidor As String = ""
    Public _BaseDeDatos As String = ""
    Public _AplicarCascada As Boolean = False
    Public ResultadoOK As Boolean = False
End Module

Module mdlProcesosGenerales


    ''' <summary>
    ''' Habilita el checkbox "HastaAgotarExistencias"
    ''' </summary>
    ''' <param name="Descuento"></param>
    ''' <remarks></remarks>
    Public Sub HabilitaCheckBoxHastaAgotarExistencias(ByVal Descuento As Boolean)
        ' fCP must already point to the capture form; while it is Nothing, this and the other
        ' routines throw a NullReferenceException.
        With fCP
            .chkHastaAgotarExistencias.Enabled = Descuento
        End With
    End Sub

    ''' <summary>
    ''' Para los casos de Precio/Promoción Especial y Precio Mayoreo
    ''' - Si se asignan Descuentos/promociones al precio, entonces se pueden capturar las fechas de asignación del descuento 
    ''' - Y se Habilita el checkbox de "Hasta agotar existencias"
    ''' Para los casos de Precio/Promoción Especial y Precio Mayoréo
    ''' - Si No se asignan Descuentos/promociones al precio
    ''' - Solo se pueden indicar la fechas de asignación del precio, por lo que no se habilita el checkbox de "Hastal agotar existencias"
    ''' - ni se pueden capturar las fechas, porque se mantendrán los precios en base a las fechas de los registros ya almacenados en la BD.
    ''' </summary>
    ''' <param name="AsignarDescuento"></param>
    ''' <param name="Habilitar"></param>
    ''' <remarks></remarks>
    Public Sub HabilitaFechaDsdHst(ByVal AsignarDescuento As Boolean, ByVal Habilitar As Boolean)
        With fCP
            ' Both date pickers always get the same state, so the from and to dates are edited
            ' together.
            .dtpHAEDesde.Enabled = Habilitar
            .dtpHAEHasta.Enabled = Habilitar
        End With
    End Sub

    Public Sub MostrarCamposDeVigenciaDeDescuento(ByVal Mostrar As Boolean)
        With fCP
            ' Only visibility changes here; the Enabled state set elsewhere is kept and applies
            ' again when shown.
            .chkHastaAgotarExistencias.Visible = Mostrar
            .dtpHAEDesde.Visible = Mostrar
            .dtpHAEHasta.Visible = Mostrar
        End With
    End Sub
End Module
