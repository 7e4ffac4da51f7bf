''' <summary>
''' Cerrar caja (aviCerrarCaja), desde el menú Caja. La tienda y la caja son las de la configuración;
''' cada prueba deja su propio día de operación como lo deja la apertura de la caja (tabla AVI003EDC).
''' </summary>
Public Class PruebasCerrarCaja

    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings

    ''' <summary>
    ''' La tienda y la caja de la configuración y, si Abierto, su día Fecha abierto (cerrado a HoraDeCierre si se da).
    ''' </summary>
    Private Shared Sub PrepararElDia(Fecha As Date, Abierto As Boolean, Optional HoraDeCierre As String = Nothing)
        Dim Almacen = CInt(Ajustes("Almacen")), Caja = CInt(Ajustes("Caja"))
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, @p1)", Almacen, "Almacen de pruebas")
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Almacen, Caja)
        ValorDe("DELETE FROM AVI003EDC WHERE Almacen = @p0 AND Caja = @p1 AND [Fecha de operacion] = @p2", Almacen, Caja, Fecha)
        If Abierto Then
            ValorDe("INSERT INTO AVI003EDC (Almacen, Caja, [Fecha de operacion], [Hora de operacion], [Efectivo al iniciar el dia], " &
                      "[Caja cerrada], [Fecha de cierre], [Hora de cierre]) VALUES (@p0, @p1, @p2, '08:00:00', 500, @p3, @p4, @p5)",
                      Almacen, Caja, Fecha, HoraDeCierre IsNot Nothing,
                      If(HoraDeCierre Is Nothing, DBNull.Value, CObj(Fecha)), If(HoraDeCierre, CObj(DBNull.Value)))
        End If
    End Sub

    Private Shared Function EstaCerrada(Fecha As Date) As Boolean
        Return CBool(ValorDe("SELECT [Caja cerrada] FROM AVI003EDC WHERE Almacen = @p0 AND Caja = @p1 AND [Fecha de operacion] = @p2",
                               CInt(Ajustes("Almacen")), CInt(Ajustes("Caja")), Fecha))
    End Function

    <Fact>
    Public Sub MuestraLaTiendaYLaCajaOAvisaQueNoExisten()
        PrepararElDia(#2001-03-01#, False)
        Dim uc = CType(AbrirDesdeElMenu("Caja", "Cerrar caja"), aviCerrarCaja.ucCerrarCaja)
        Dim Nombre = Trim(CStr(ValorDe("SELECT Nombre FROM AVI002ALM WHERE Almacen = @p0", uc.Almacen)))
        Assert.Equal(Nombre, Ctl(Of TextBox)(uc, "txtAlmacen").Text)
        Assert.Equal(Format(uc.Caja, "000"), Ctl(Of TextBox)(uc, "txtCaja").Text)
        Assert.Equal("Caja numero: " & Format(uc.Caja, "000"), Ctl(Of TextBox)(uc, "txtDescripcion").Text)
        Assert.Empty(Mensajes)

        ' Lo que el programa hace al iniciar el control con una caja y luego con una tienda que no existen.
        uc.Caja = 999
        uc.ControlesInicioOperacion()
        Assert.Equal(Nombre, Ctl(Of TextBox)(uc, "txtAlmacen").Text)
        Assert.Equal("", Ctl(Of TextBox)(uc, "txtCaja").Text)
        uc.Almacen = 999
        uc.ControlesInicioOperacion()
        Assert.Equal("", Ctl(Of TextBox)(uc, "txtAlmacen").Text)
        Assert.Equal({"No se encontro la caja, verifique", "No se encontro el Almacen, verifique"}, Mensajes)
    End Sub

    <Fact>
    Public Sub CierraElDiaAbiertoConLaFechaYHoraDelServidor()
        PrepararElDia(#2001-03-05#, True)
        Dim uc = AbrirDesdeElMenu("Caja", "Cerrar caja")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDeOperacion").Value = #2001-03-05#
        Pulsar(uc, "btnCerrar")

        Assert.Equal({"La caja no. " & Ajustes("Caja") & " será cerrada, desea continuar...?", "Caja cerrada"}, Mensajes)
        Assert.True(EstaCerrada(#2001-03-05#))
        Assert.False(Ctl(Of Button)(uc, "btnCerrar").Enabled)
        Assert.Equal(Format(CDate(ValorDe("SELECT CURDATE()")), "yyyy-MM-dd"), Ctl(Of TextBox)(uc, "txtFechaDeCierre").Text)
        ' La hora guardada y mostrada es la del reloj del servidor, en 24 horas.
        Dim Guardada = CStr(ValorDe("SELECT [Hora de cierre] FROM AVI003EDC WHERE Almacen = @p0 AND Caja = @p1 AND [Fecha de operacion] = @p2",
                                      CInt(Ajustes("Almacen")), CInt(Ajustes("Caja")), #2001-03-05#))
        Assert.Equal(Guardada, Ctl(Of TextBox)(uc, "txtHoraDeCierre").Text)
        Dim Atraso = CLng(ValorDe("SELECT TIMESTAMPDIFF(SECOND, TIMESTAMP([Fecha de cierre], [Hora de cierre]), NOW()) FROM AVI003EDC " &
                                    "WHERE Almacen = @p0 AND Caja = @p1 AND [Fecha de operacion] = @p2",
                                    CInt(Ajustes("Almacen")), CInt(Ajustes("Caja")), #2001-03-05#))
        Assert.InRange(Atraso, 0L, 120L)
    End Sub

    <Fact>
    Public Sub NoCierraSinConfirmarNiSinAbrirNiDosVeces()
        PrepararElDia(#2001-03-06#, True)
        PrepararElDia(#2001-03-07#, False)
        PrepararElDia(#2001-03-08#, True, "18:00:00")
        Dim uc = AbrirDesdeElMenu("Caja", "Cerrar caja")
        Dim Fecha = Ctl(Of DateTimePicker)(uc, "dtpFechaDeOperacion")

        ' Se contesta No a la confirmación: el día sigue abierto.
        Fecha.Value = #2001-03-06#
        Respuestas.Enqueue(DialogResult.No)
        Pulsar(uc, "btnCerrar")
        Assert.False(EstaCerrada(#2001-03-06#))
        Assert.Equal("", Ctl(Of TextBox)(uc, "txtHoraDeCierre").Text)

        ' Un día que no se abrió.
        Fecha.Value = #2001-03-07#
        Pulsar(uc, "btnCerrar")
        Assert.True(Ctl(Of Button)(uc, "btnCerrar").Enabled)

        ' Un día ya cerrado: muestra su hora de cierre y no deja cerrarlo otra vez.
        Fecha.Value = #2001-03-08#
        Pulsar(uc, "btnCerrar")
        Assert.Equal("18:00:00", Ctl(Of TextBox)(uc, "txtHoraDeCierre").Text)
        Assert.False(Ctl(Of Button)(uc, "btnCerrar").Enabled)

        Assert.Equal({"La caja no. " & Ajustes("Caja") & " será cerrada, desea continuar...?",
                      "La caja no ha sido abierta. Verifique...", "La caja esta cerrada. Verifique..."}, Mensajes)
    End Sub

End Class
