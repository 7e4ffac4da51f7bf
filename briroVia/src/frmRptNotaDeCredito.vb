' Turns one pipe-separated command-line argument into a displayed credit-note report. On load the
' fields are parsed into this form's fields and the shared SRV, BDD and RIM globals. Only after
' that does GenerarNotaDeCredito read them to pick the report file, fetch data through
' clsRptNotaDeCredito and hand the report to the viewer. Each step returns 0 on success, and a
' nonzero result shows its message and ends the process with End.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmRptNotaDeCredito

    ''' <summary>
    ''' Position of each field inside the pipe-separated argument; the same numbers index
    ''' ArrParametros when naming a missing field.
    ''' </summary>
    Private Enum NumParametro
        iRuta = 0            'd:\reportes
        iAlmacen = 1         'n      
        iCaja = 2            'n
        iNota = 3            'n
        iServidor = 4        'c
        iBaseDeDatos = 5     'c
        iReimpresion = 6     'n     1=TICKET DE VENTA  2=FACTURA
        iPrefijo = 7         'c     "A_" VA UN ALMACEN  "T_" VA UN TALLER
    End Enum

    Private Ruta As String = ""
    Private Almacen As Integer = 0
    Private Caja As Integer = 0
    Private Nota As Long = 0
    Private RutaDeReportes As String = ""
    Private Prefijo As String = ""
    Private rptNDC As String = "rptNotaDeCred.rpt"

    Dim ArrParametros() = New Object() {"Ruta", "Almacen", "Caja", "Nota", "Servidor", "Base de datos", "Reimpresion", "Prefijo"}

    Private Sub frmRptNotaDeCredito_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'INICIO LAS CONFIGURACIONES DEL CONTROL DE REPORTES
        CrystalReportViewer1.Visible = True
        Me.WindowState = FormWindowState.Normal
        Me.Refresh()

        'Verifico los parametros de entrada
        Dim ValorDeParametros() As String
        Dim Parametros() As String
        Dim NumParametros As Integer = 0
        Dim MsgError As String = ""
        ValorDeParametros = Environment.GetCommandLineArgs()
        ' Element 0 is the executable path, so the whole pipe line must come as the first
        ' argument, e.g. "d:\reportes|3|1|150|srv|bdd|1|A_". With no argument there is no element
        ' 1, so an error message is shown and the process closes.
        If UBound(ValorDeParametros) < 1 Then
            MsgBox("Error al obtener los parametros de entrada " & "Elemento:[" & ArrParametros(NumParametro.iRuta) & "] " & vbCrLf)
            End
        End If
        Parametros = Split(ValorDeParametros(1), "|")
        NumParametros = ValidarParametrosDeEntrada(Parametros, MsgError)
        If NumParametros > 0 Then
            MsgBox(MsgError)
            End
        End If

        NumParametros = GenerarNotaDeCredito(MsgError)
        If NumParametros > 0 Then
            MsgBox(MsgError)
            End
        End If

    End Sub

    Private Function ValidarParametrosDeEntrada(ByVal Parametros() As String, Optional ByRef MsgError As String = "") As Integer
        Dim iRet As Integer = 0
        Dim i As Integer = 0
        ' Fields beyond the eighth match no Case and are ignored, and fewer than eight leave the
        ' unset fields at their initial values, for example an empty Prefijo.
        For i = 0 To UBound(Parametros)
            If Not IsNothing(Parametros(i)) Then
                Select Case i
                    Case NumParametro.iRuta
                        Ruta = Parametros(NumParametro.iRuta)
                        Exit Select
                    Case NumParametro.iAlmacen
                        ' Integer and Long fields take the text through implicit conversion, so a
                        ' non-numeric field such as "abc" raises an exception here instead of
                        ' producing a return code.
                        Almacen = Parametros(NumParametro.iAlmacen)
                        Exit Select
                    Case NumParametro.iCaja
                        Caja = Parametros(NumParametro.iCaja)
                        Exit Select
                    Case NumParametro.iNota
                        Nota = Parametros(NumParametro.iNota)
                        Exit Select
                    Case NumParametro.iServidor
                        SRV = Parametros(NumParametro.iServidor)
                        Exit Select
                    Case NumParametro.iBaseDeDatos
                        BDD = Parametros(NumParametro.iBaseDeDatos)
                        Exit Select
                    Case NumParametro.iReimpresion
                        RIM = Parametros(NumParametro.iReimpresion)
                        Exit Select
                    Case NumParametro.iPrefijo
                        Prefijo = Parametros(NumParametro.iPrefijo)
                        Exit Select
                End Select
            Else
                ' A nonzero return is the 1-based position of the missing field, e.g. 3 for Caja;
                ' if several are missing, the last one overwrites both the code and the message.
                iRet = i + 1
                MsgError = "Error al obtener los parametros de entrada " & "Elemento:[" & ArrParametros(i) & "] " & vbCrLf
            End If
        Next
        Return iRet
    End Function

    ''' <summary>
    ''' The local RutaDeReportes declared below hides the form field of the same name, so the field
    ''' keeps its empty value.
    ''' </summary>
    Private Function GenerarNotaDeCredito(Optional ByRef MsgError As String = "") As Integer
        Dim iRet As Integer = 0
        Dim RutaDeReportes As String = ""

        ' With Ruta "d:\reportes" and Prefijo "A_", d:\reportes\A_rptNotaDeCred.rpt is tried first
        ' and d:\reportes\rptNotaDeCred.rpt second; if neither exists the user is told and 1 is
        ' returned. An empty Prefijo makes both checks look for the same file.
        If Not File.Exists(Path.Combine(Ruta, Prefijo.Trim & rptNDC)) Then
            If Not File.Exists(Path.Combine(Ruta, rptNDC)) Then
                MsgBox("No se encuentra el archivo necesario para generar el reporte.", MsgBoxStyle.Critical, "ARCHIVO rptNotaDeCredito.rpt NO ENCONTRADO")
                iRet = 1
            Else
                RutaDeReportes = Path.Combine(Ruta, rptNDC.Trim)
            End If
        Else
            RutaDeReportes = Path.Combine(Ruta, Prefijo.Trim & rptNDC.Trim)
        End If

        If iRet = 0 Then

            Dim NotaDeCreditoDS As New DataSet()
            Dim NewNotaCred As clsRptNotaDeCredito = New clsRptNotaDeCredito
            ' CInt narrows the Long Nota, so a number above the Int32 range overflows here; SRV
            ' and BDD were set by ValidarParametrosDeEntrada.
            NotaDeCreditoDS = NewNotaCred.DSNotaDeCredito(Almacen, Caja, CInt(Nota), SRV.Trim, BDD.Trim)

            Dim rpt As New ReportDocument
            rpt.Load(RutaDeReportes)
            ' Subreport names must match those inside the .rpt file. A binding failure is only
            ' reported, and the viewer still receives the report afterwards.
            Try
                rpt.Subreports("rptEncabezadoNDC").SetDataSource(NotaDeCreditoDS.Tables("Membrete"))
                rpt.SetDataSource(NotaDeCreditoDS.Tables("Detalle"))
                rpt.Subreports("rptLeyendaNDC").SetDataSource(NotaDeCreditoDS.Tables("Leyenda"))
            Catch ex As Exception
                MsgBox("Ha ocurrido un error: " + ex.Message)
            End Try

            CrystalReportViewer1.ReportSource = rpt
            CrystalReportViewer1.Show()
            CrystalReportViewer1.Visible = True
        End If
        Return iRet
    End Function

End Class
