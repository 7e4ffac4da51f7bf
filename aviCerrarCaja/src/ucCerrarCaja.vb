''' <summary>
''' A user control that closes a cash register for a warehouse on a chosen operation date. The host
''' first sets Servidor, BaseDeDatos, Almacen and Caja, then calls ControlesInicioOperacion to fill
''' in the warehouse name and register fields. Clicking btnCerrar takes the date and time from the
''' server and checks the register's state for the picked date. If the register is open and the user
''' confirms, it calls CerrarCaja, shows the closing date and time, and disables the button.
''' </summary>
Public Class ucCerrarCaja

#Region "DECLARACIONES"

    ''' <summary>
    ''' Data-access objects reused on every call; each query receives the server and database names
    ''' held in the fields below.
    ''' </summary>
    Dim oAlmacenes As New evdeRia.clsMantAlmacenes
    Dim oCajas As New evdeRia.clsMantCajas
    Dim oConsCajas As New evdeRia.clsConsCajas
    Dim oConsFechaHora As New evdeRia.clsConsFechaHora

    Dim rsEdoDeLaCaja As SqlClient.SqlDataReader
    Dim rsAlmacen As SqlClient.SqlDataReader
    Dim rsCaja As SqlClient.SqlDataReader

    ''' <summary>
    ''' The properties at the end fill these fields, so they must be set before any query runs;
    ''' otherwise lookups go out with 0 and empty strings.
    ''' </summary>
    Dim pAlmacen As Integer = 0
    Dim pCaja As Integer = 0
    Dim pFechaLocal As Boolean = False
    Dim pServidor As String = ""
    Dim pBaseDeDatos As String = ""

#End Region

#Region "EVENTOS"

    Public Event btnSalirClick()

#End Region

#Region "METODOS"

    Public Sub ControlesInicioOperacion()

        Dim rs As SqlClient.SqlDataReader = Nothing

        ' Clears earlier values first, so a failed lookup leaves blank fields rather than data
        ' from a previous register.
        dtpFechaDeOperacion.Value = Now
        txtAlmacen.Text = ""
        txtCaja.Text = ""
        txtDescripcion.Text = ""
        txtHoraDeCierre.Text = ""

        rsAlmacen = oAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, pAlmacen)
        If rsAlmacen.HasRows Then
            rsAlmacen.Read()
            txtAlmacen.Text = IIf(IsDBNull(rsAlmacen("Nombre")) = False, Trim(rsAlmacen("Nombre")), "")
        Else
            ' Leaves before the register lookup, so a missing warehouse also leaves the register
            ' fields blank.
            MsgBox("No se encontro el Almacen, verifique", MsgBoxStyle.OkOnly, "ALMACEN NO ENCONTRADO")
            Exit Sub
        End If

        ' The register is looked up only for a positive number; with 0 the register fields stay
        ' empty.
        If pCaja > 0 Then
            rsCaja = oCajas.ConsultaDatosCaja(pBaseDeDatos, pServidor, pAlmacen, pCaja)
            If rsCaja.HasRows Then
                rsCaja.Read()
                ' The "000" mask pads the number, so register 7 shows as "007".
                txtCaja.Text = Format(pCaja, "000")
                txtDescripcion.Text = "Caja numero: " + Format(pCaja, "000")
            Else
                MsgBox("No se encontro la caja, verifique", MsgBoxStyle.OkOnly, "CAJA NO ENCONTRADA")
            End If
            rsCaja.Close()
        Else
        End If

    End Sub

#End Region

#Region "EVENTOS CONTROLES"

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click

        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim fechaHoraActual As Date = Nothing

        ' Uses the server's clock rather than the local one, so the recorded closing time comes
        ' from the server.
        fechaHoraActual = oConsFechaHora.ObtenerFechaYHora(pBaseDeDatos, pServidor)

        ' Looks up the state for the date in the picker, formatted yyyy-MM-dd; a result with no
        ' rows means the register was never opened that day.
        rsEdoDeLaCaja = oConsCajas.ConsultaEstadoDeLaCaja(pBaseDeDatos, pServidor, pAlmacen, pCaja, Format(dtpFechaDeOperacion.Value, "yyyy-MM-dd"))
        If rsEdoDeLaCaja.HasRows Then

            rsEdoDeLaCaja.Read()

            If rsEdoDeLaCaja("Caja cerrada") Then

                ' For a register that is already closed, the stored closing hour is shown and the
                ' button is disabled.
                txtHoraDeCierre.Text = rsEdoDeLaCaja("Hora de cierre")

                MsgBox("La caja esta cerrada. Verifique...", MsgBoxStyle.Critical, "CAJA CERRADA")
                btnCerrar.Enabled = False

            Else
                If MsgBox("La caja no. " & pCaja & " será cerrada, desea continuar...?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CERRAR CAJA") = MsgBoxResult.Yes Then

                    ' Sends the operation date separately from the actual closing date, so closing
                    ' after midnight still closes the previous day's register.
                    rs = oCajas.CerrarCaja(pBaseDeDatos, pServidor, pAlmacen, pCaja, (Format(dtpFechaDeOperacion.Value, "yyyy-MM-dd")), (Format(fechaHoraActual, "yyyy-MM-dd")), (Format(fechaHoraActual, "HH:mm:ss")))

                    If rs.HasRows Then
                        rs.Read()
                        ' Only a "Resultado" of "OK" counts as success; any other value, or no
                        ' rows at all, produces the same error message.
                        If rs("Resultado") = "OK" Then

                            txtFechaDeCierre.Text = Format(fechaHoraActual, "yyyy-MM-dd")
                            txtHoraDeCierre.Text = Format(fechaHoraActual, "HH:mm:ss")

                            MsgBox("Caja cerrada", MsgBoxStyle.Information, "CAJA CERRADA")
                            ' Disabling the button stops a second close attempt; nothing in this
                            ' control turns it back on.
                            btnCerrar.Enabled = False
                        Else
                            MsgBox("Ocurrió un error al cerrar la caja", MsgBoxStyle.Information, "LA CAJA NO HA SIDO CERRADA")
                        End If
                    Else
                        MsgBox("Ocurrió un error al cerrar la caja", MsgBoxStyle.Information, "LA CAJA NO HA SIDO CERRADA")
                    End If
                    rs.Close()

                End If
            End If

        Else
            MsgBox("La caja no ha sido abierta. Verifique...", MsgBoxStyle.Critical, "CAJA NO ABIERTA")
        End If

    End Sub

#End Region

#Region "PROPIEDADES"

    Public Property Almacen As Integer
        Set(value As Integer)
            pAlmacen = value
        End Set
        Get
            Return pAlmacen
        End Get
    End Property

    Public Property Caja As Integer
        Set(value As Integer)
            pCaja = value
        End Set
        Get
            Return pCaja
        End Get
    End Property

    Public Property FechaLocal As Boolean
        Set(value As Boolean)
            pFechaLocal = value
        End Set
        Get
            Return pFechaLocal
        End Get
    End Property

    Public Property Servidor As String
        Set(value As String)
            pServidor = value
        End Set
        Get
            Return pServidor
        End Get
    End Property

    Public Property BaseDeDatos As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
        Get
            Return pBaseDeDatos
        End Get
    End Property

#End Region

End Class
