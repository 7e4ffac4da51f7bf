''' <summary>
''' Datos del evento SeleccionTerminada: el estado de la selección y su mensaje.
''' </summary>
Public Class SeleccionTerminadaEventArgs
    Inherits EventArgs

    Public Property ErrorNumber As SeleccionTerminadaEstatus
    Public Property Message As String
End Class
