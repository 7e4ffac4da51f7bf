Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Imprimir del cotizador (clsVentas.ucCotizador.GenerarCotizacion): corre el módulo que nombra el renglón "ExeDeCotizaciones" de
''' AVI000EXE (stubs/AviRptCotizaciones, junto al programa), que imprime la cotización en la cola PDF de CUPS. Parte de
''' PruebasVentas (clsVentas.vb), de la que usa los productos y la pantalla de cotizaciones.
''' </summary>
Partial Public Class PruebasVentas

    ''' <summary>
    ''' El texto (por el dispositivo txtwrite de Ghostscript) del PDF que cups-pdf deja en ~/PDF desde Desde y que contiene Marca;
    ''' espera hasta 30 segundos. Vacío si no llega.
    ''' </summary>
    Friend Shared Function HojaImpresa(Desde As Date, Marca As String) As String
        Dim Carpeta = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim Limite = Now.AddSeconds(30)
        Do
            For Each Archivo In If(Directory.Exists(Carpeta), Directory.GetFiles(Carpeta, "*.pdf"), {}).Where(Function(a) File.GetLastWriteTime(a) >= Desde)
                Dim gs = Process.Start(New ProcessStartInfo("gs", "-q -dNOPAUSE -dBATCH -sDEVICE=txtwrite -o - """ & Archivo & """") With
                                       {.RedirectStandardOutput = True, .UseShellExecute = False})
                Dim Texto = gs.StandardOutput.ReadToEnd()
                gs.WaitForExit()
                If Texto.Contains(Marca) Then Return Texto
            Next
            Threading.Thread.Sleep(500)
        Loop While Now < Limite
        Return ""
    End Function

    <Fact>
    Public Sub ImprimeLaCotizacionConSusRenglonesYSuTotal()
        Dim Martillo = Producto("MARTILLO", 116), Clavos = Producto("CLAVOS", 58)
        Dim uc = Abrir("Cotizaciones", Manual:=False)
        Pulsar(uc, "btnNuevaCotizacion")
        For Each Renglon In {(Martillo, "3"), (Clavos, "1")}
            Teclear(uc, "txtCaptura", Renglon.Item1)
            Teclear(uc, "txtCaptura", Renglon.Item2)
        Next
        Dim Cotizacion = Ctl(Of TextBox)(uc, "txtCotizacion").Text

        Dim Desde = Now.AddSeconds(-1)
        Pulsar(uc, "btnImprimir")
        Dim Hoja = HojaImpresa(Desde, Martillo)
        Assert.Contains("COTIZACION No. " & Cotizacion, Hoja)
        Assert.Matches(Martillo & "\s+MARTILLO\s+116\.00\s+348\.00", Hoja)
        Assert.Matches(Clavos & "\s+CLAVOS\s+58\.00\s+58\.00", Hoja)
        Assert.Matches("TOTAL:\s+406\.00", Hoja)
    End Sub
End Class
