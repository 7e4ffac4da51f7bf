' Holds program-wide state for the invoicing code, such as server and database names and status
' flags, and a helper that reads a text file into one string. The helper opens the module's single
' shared reader, reads until ReadLine returns Nothing, then closes the reader, so calls must not
' overlap.
Imports System.IO
Module mdlDefinicionesGenerales
    Public oProcGenerales As New clsProcGenerales.clsProcGenerales
    Public Servidor As String = ""
    Public BaseDeDatos As String = ""
    ''' <summary>
    ''' Index 0 is January. February is always "28", with no leap-year adjustment here.
    ''' </summary>
    Public tDiasDeMes() As String = {"31", "28", "31", "30", "31", "30", "31", "31", "30", "31", "30", "31"}
    Public FacturaGenerada As Boolean = False
    Public FolioObtenido As Boolean = False
    Private objStreamWriter As StreamWriter
    Private objStreamReader As StreamReader
    Public RegTxt As RegTexto
    Public Function QuitarSaltosAUnArchivo(ByVal Archivo As String) As String
        Dim linea As String = ""
        Dim Resultado As String = ""
        AbrirArchivoDeTextoDeLectura(Archivo)
        Try

            linea = objStreamReader.ReadLine
            While Not linea Is Nothing

                ' ReadLine already drops line endings, so the lines "ab" and "cd" join as "abcd".
                ' A read error ends the loop silently and returns the text gathered so far, while
                ' a failed open throws before the Try.
                Resultado = Resultado & Replace(Replace(Replace(linea, Chr(10), ""), Chr(13), ""), Chr(0), "")
                linea = objStreamReader.ReadLine
            End While
        Catch ex As Exception

        End Try
        CerrarArchivoDeTextoDeLectura()
        Return Resultado
    End Function
    Private Sub AbrirArchivoDeTextoDeLectura(ByVal Ruta As String)
        objStreamReader = New StreamReader(Ruta)
    End Sub

    Private Sub CerrarArchivoDeTextoDeLectura()
        objStreamReader.Close()
    End Sub
    Structure RegTexto
        Dim rtDescripcion As String
    End Structure

End Module
