''' <summary>
''' Ventana que aloja la captura de precios de un producto en todas sus listas (clsCapturarPrecios.ucCapturarPrecios).
''' </summary>
Public Class frmCapturarPrecios
End Class
