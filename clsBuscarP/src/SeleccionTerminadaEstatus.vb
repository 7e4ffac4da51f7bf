' Integer status codes report whether a selection finished with a choice.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Imports clsProcGenerales
Imports evdeRia

Public Enum SeleccionTerminadaEstatus As Integer
    SinSeleccion = 0
    SeleccionRealizada = 1
End Enum
