' Defines a two-value status recording whether a selection was completed.
Option Explicit On
Imports clsProcGeneralesDB.clsProcGenerales
Imports clsConeccionAVI5.clsCnxAVI5

Public Enum SeleccionTerminadaEstatus
    ''' <summary>
    ''' Zero is the enum default, so an unassigned status reads as no selection.
    ''' </summary>
    SinSeleccion = 0
    SeleccionRealizada = 1
End Enum
