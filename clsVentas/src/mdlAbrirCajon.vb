' Stand-in for the raw printer port that opens the cash drawer (a device): it hands the bytes to the named printer through CUPS (lp -o raw).
''' <summary>
''' Manda una cadena tal cual a una impresora, sin pasar por su controlador: así recibe la impresora de tickets la orden
''' que abre el cajón de dinero (ucCaja.AbreCajonDeDinero).
''' </summary>
Module mdlAbrirCajon
    Public Class RawPrinter
        Public Shared Function PrintRaw(ByVal NombreDeImpresora As String, ByVal Datos As String) As Boolean
            Dim Info As New ProcessStartInfo("lp", If(NombreDeImpresora > "", "-d """ & NombreDeImpresora & """ ", "") & "-o raw") With {
                .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using Proceso As Process = Process.Start(Info)
                Dim Bytes As Byte() = Text.Encoding.GetEncoding(28591).GetBytes(Datos)
                Proceso.StandardInput.BaseStream.Write(Bytes, 0, Bytes.Length)
                Proceso.StandardInput.Close()
                Proceso.WaitForExit()
                Return Proceso.ExitCode = 0
            End Using
        End Function
    End Class
End Module
