' Working stand-in for the quotation printing module (AviRptCotizaciones.exe), outside code that the tree doesn't hold: the
' program that clsVentas.ucCotizador.GenerarCotizacion runs through the row "ExeDeCotizaciones" of AVI000EXE. It reads the
' quotation through evdeRia.clsMantCotizaciones and prints it to the default printer with clsImprimirNota's mdlImpresion.
''' <summary>
''' Recibe en la línea de órdenes "ruta|servidor|base de datos|caja|almacen|cotizacion|", con "|prefijo" al final cuando el
''' almacén tiene uno, e imprime la cotización en hoja en la impresora predeterminada: el almacén, el cliente
''' (evdeRia.clsMantClientes) y el vendedor, los renglones (clsMantCotizaciones.DatosCotizacion) y sus totales. La ruta (con #
''' en lugar de espacios) es la carpeta de los reportes del módulo original; este acomoda sus propios renglones y no la usa.
''' Devuelve 0 cuando la cotización se imprimió, 1 cuando no existe, 2 cuando la impresión falló y 3 cuando la línea de órdenes
''' no trae el almacén y la cotización; el motivo va a la salida de errores, que el cotizador guarda en su bitácora.
''' </summary>
Module mdlImprimirCotizacion

    Private Const Columnas As Integer = 80

    Function Main(Argumentos() As String) As Integer
        Dim Parametros() As String = Split(Join(Argumentos, " "), "|")
        If Parametros.Length < 6 OrElse Not IsNumeric(Parametros(4)) OrElse Not IsNumeric(Parametros(5)) Then
            Console.Error.WriteLine("Se espera ruta|servidor|base de datos|caja|almacen|cotizacion|[|prefijo]")
            Return 3
        End If
        Return ImprimirCotizacion(Parametros(1), Parametros(2), CInt(Parametros(4)), CLng(Parametros(5)), If(Parametros.Length > 7, Parametros(7), ""))
    End Function

    Private Function ImprimirCotizacion(Servidor As String, BaseDeDatos As String, Almacen As Integer, Cotizacion As Long, Prefijo As String) As Integer
        Dim Renglones As New List(Of String)
        Dim Subtotal, Descuento, Trasladados, Retenidos, Aportacion, Total As Decimal

        Dim rs As SqlClient.SqlDataReader = New evdeRia.clsMantCotizaciones().DatosCotizacion(BaseDeDatos, Servidor, Almacen, Cotizacion)
        If Not rs.Read() Then
            rs.Close()
            Console.Error.WriteLine("La cotizacion " & Almacen & "-" & Cotizacion & " no existe")
            Return 1
        End If

        Dim rsAlmacen As SqlClient.SqlDataReader = New evdeRia.clsMantAlmacenes().ConsultaDatosAlmacen(BaseDeDatos, Servidor, Almacen)
        If rsAlmacen.Read() Then Renglones.Add(Centrado(rsAlmacen("Nombre").ToString.Trim, Columnas))
        rsAlmacen.Close()
        Renglones.Add("")
        Renglones.Add(Centrado("COTIZACION No. " & Prefijo.Trim & Cotizacion, Columnas))
        Renglones.Add("")
        Renglones.Add(DosColumnas("Almacen: " & Almacen, "Fecha: " & rs("Fecha de cotizacion").ToString & "   Hora: " & rs("Hora de cotizacion").ToString, Columnas))
        Dim NombreDelCliente As String = ""
        If Not IsDBNull(rs("Cliente")) Then
            Dim rsCliente As SqlClient.SqlDataReader = New evdeRia.clsMantClientes().ConsultaDatosClientes(BaseDeDatos, Servidor, rs("Cliente"))
            If rsCliente.Read() Then NombreDelCliente = rsCliente("Nombre").ToString.Trim
            rsCliente.Close()
        End If
        Renglones.Add(Cortado("Cliente: " & rs("Cliente").ToString & " " & NombreDelCliente, Columnas))
        If rs("Nombre del vendedor").ToString.Trim > "" Then Renglones.Add(Cortado("Vendedor: " & rs("Nombre del vendedor").ToString.Trim, Columnas))
        Dim Observaciones As String = rs("Observaciones").ToString.Trim

        ' Cantidad, unidad, código, descripción, precio e importe con impuestos. Una cotización sin renglones trae uno solo, vacío.
        Dim AnchoDescripcion As Integer = Columnas - 50
        Renglones.Add(New String("-"c, Columnas))
        Renglones.Add("Cantidad Unidad Codigo     " & "Descripcion".PadRight(AnchoDescripcion) & "Precio".PadLeft(11) & "Importe".PadLeft(12))
        Renglones.Add(New String("-"c, Columnas))
        Do
            If IsDBNull(rs("Secuencia")) Then Exit Do
            Renglones.Add(Format(rs("Cantidad"), "#,##0.###").PadLeft(8) & " " & Ajustado(rs("Unidad").ToString.Trim, 6) & " " &
                          Ajustado(rs("Producto").ToString.Trim, 10) & " " & Ajustado(rs("Descripcion").ToString.Trim, AnchoDescripcion) &
                          Format(rs("Precio unitario con impuestos"), "#,##0.00").PadLeft(11) &
                          Format(rs("Importe de cotizacion con impuestos"), "#,##0.00").PadLeft(12))
            If rs("Numero de serie").ToString.Trim > "" Then Renglones.Add(Cortado(Space(16) & "Serie: " & rs("Numero de serie").ToString.Trim, Columnas))
            ' Como en la pantalla del cotizador, sólo los renglones con valor significativo suman a los totales.
            If rs("Valor significativo") Then
                Subtotal += rs("Importe de cotizacion")
                Descuento += rs("Importe de descuento")
                Trasladados += rs("Impuestos trasladados")
                Retenidos += rs("Impuestos retenidos")
                Aportacion += rs("Importe de aportacion excenta")
                Total += rs("Importe de cotizacion con impuestos")
            End If
        Loop While rs.Read()
        rs.Close()
        Renglones.Add(New String("-"c, Columnas))

        For Each Importe In {("Subtotal:", Subtotal), ("Descuento:", Descuento), ("Impuestos trasladados:", Trasladados),
                             ("Impuestos retenidos:", Retenidos), ("Aportacion excenta:", Aportacion), ("TOTAL:", Total)}
            If Importe.Item2 <> 0 OrElse Importe.Item1 = "Subtotal:" OrElse Importe.Item1 = "TOTAL:" Then
                Renglones.Add((Importe.Item1 & Format(Importe.Item2, "#,##0.00").PadLeft(15)).PadLeft(Columnas))
            End If
        Next
        If Observaciones > "" Then
            Renglones.Add("")
            Renglones.Add(Cortado("Observaciones: " & Observaciones, Columnas))
        End If

        Try
            MandarAImprimir("Cotizacion " & Almacen & "-" & Cotizacion, Renglones, Columnas, 0, "")
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 2
        End Try
        Return 0
    End Function
End Module
