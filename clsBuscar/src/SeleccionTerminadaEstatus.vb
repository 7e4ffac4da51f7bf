'*********************************************
' Archivo: clsBuscar.vb
' Contenidos:
'  - Namespace clsBuscar
'    - Enum SeleccionTerminadaEstatus
'*********************************************

#Region "Enumerations"
''' <summary>
''' Describes the reason why the selection returned from a search was not elegible
''' </summary>
Public Enum SeleccionTerminadaEstatus
    ''' <summary>
    ''' When the user has not selected a value
    ''' </summary>
    SinSeleccion = 0
    ''' <summary>
    ''' When the user selects a value
    ''' </summary>
    SeleccionRealizada = 1
End Enum
#End Region
