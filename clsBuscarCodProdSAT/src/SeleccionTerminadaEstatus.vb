''' <summary>
''' Seleccion Terminada a traves de la ventana modal
''' </summary>
Public Enum SeleccionTerminadaEstatus
    ''' <summary>
    ''' First member is zero, so an unset status means no selection.
    ''' </summary>
    SinSeleccion
    SeleccionRealizada
End Enum
