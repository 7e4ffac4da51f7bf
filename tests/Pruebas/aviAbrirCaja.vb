''' <summary>
''' Abrir caja (aviAbrirCaja), desde el menú Caja: el día de hoy (fecha del servidor) de la tienda y la caja
''' de la configuración, en la tabla AVI003EDC.
''' </summary>
Public Class PruebasAbrirCaja

    Private Shared ReadOnly Ajustes As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings

    ''' <summary>La tienda y la caja de la configuración con su día de hoy sin abrir o, con Cerrada, abierto (y cerrado si True).</summary>
    Private Shared Sub PrepararHoy(Optional Cerrada As Boolean? = Nothing)
        Dim Almacen = CInt(Ajustes("Almacen")), Caja = CInt(Ajustes("Caja"))
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, @p1)", Almacen, "Almacen de pruebas")
        ValorDe("INSERT IGNORE INTO AVI003CAJ (Almacen, Caja) VALUES (@p0, @p1)", Almacen, Caja)
        ValorDe("DELETE FROM AVI003EDC WHERE Almacen = @p0 AND Caja = @p1 AND [Fecha de operacion] = CURDATE()", Almacen, Caja)
        If Cerrada.HasValue Then
            ValorDe("INSERT INTO AVI003EDC (Almacen, Caja, [Fecha de operacion], [Hora de operacion], [Efectivo al iniciar el dia], " &
                      "[Hora de incremento 1], [Importe de incremento 1], [Caja cerrada]) VALUES (@p0, @p1, CURDATE(), '08:00:00', 1000, '09:00:00', 200, @p2)",
                      Almacen, Caja, Cerrada.Value)
        End If
    End Sub

    ''' <summary>Una columna del día de hoy.</summary>
    Private Shared Function DeHoy(Columna As String) As Object
        Return ValorDe("SELECT " & Columna & " FROM AVI003EDC WHERE Almacen = @p0 AND Caja = @p1 AND [Fecha de operacion] = CURDATE()",
                         CInt(Ajustes("Almacen")), CInt(Ajustes("Caja")))
    End Function

    ''' <summary>Segundos entre la hora guardada en Columna (de hoy) y el reloj del servidor.</summary>
    Private Shared Function Atraso(Columna As String) As Long
        Return CLng(DeHoy("TIMESTAMPDIFF(SECOND, TIMESTAMP(CURDATE(), " & Columna & "), NOW())"))
    End Function

    <Fact>
    Public Sub AbreLaCajaConSuFondoInicial()
        PrepararHoy()
        Dim uc = AbrirDesdeElMenu("Caja", "Abrir caja")
        Assert.True(Ctl(Of Button)(uc, "btnAbrir").Enabled)
        Assert.False(Ctl(Of Button)(uc, "btnModificar").Enabled)
        Dim Pregunta = "La caja no. " & Ajustes("Caja") & " será abierta, desea continuar...?"

        ' Sin fondo, y luego sin confirmar: la caja no se abre.
        Pulsar(uc, "btnAbrir")
        ' Un segundo punto (la tecla lo deja pasar) no es un importe: el fondo vuelve a cero.
        Escribir(uc, "txtEfectivoAlIniciarElDia", "15..")
        Assert.Equal("0.00", Ctl(Of TextBox)(uc, "txtEfectivoAlIniciarElDia").Text)
        Assert.Equal("0.00", Ctl(Of TextBox)(uc, "txtEfectivoAlIniciarElDia").SelectedText)
        Escribir(uc, "txtEfectivoAlIniciarElDia", "1500")
        Assert.Equal("1,500.00", Ctl(Of TextBox)(uc, "txtTotalDeEfectivo").Text)
        Respuestas.Enqueue(DialogResult.No)
        Pulsar(uc, "btnAbrir")
        Assert.Null(DeHoy("[Efectivo al iniciar el dia]"))

        Pulsar(uc, "btnAbrir")
        Assert.Equal({"Su fondo de caja es menor o igual a cero, debe digitar una cantidad valida", Pregunta, Pregunta, "Caja abierta"}, Mensajes)
        Assert.Equal(1500D, CDec(DeHoy("[Efectivo al iniciar el dia]")))
        Assert.False(CBool(DeHoy("[Caja cerrada]")))
        ' Abierta con la hora del servidor, en 24 horas; el control se cierra.
        Assert.InRange(Atraso("[Hora de operacion]"), 0L, 120L)
        Assert.True(uc.IsDisposed)
    End Sub

    <Fact>
    Public Sub AgregaUnIncrementoALaCajaAbierta()
        PrepararHoy(False)
        Dim uc = AbrirDesdeElMenu("Caja", "Abrir caja")
        Assert.False(Ctl(Of TextBox)(uc, "txtEfectivoAlIniciarElDia").Enabled)
        Assert.Equal("09:00:00", Ctl(Of TextBox)(uc, "txtHoraIncremento1").Text)
        Assert.False(Ctl(Of TextBox)(uc, "txtIncremento1").Enabled)
        Assert.False(Ctl(Of Button)(uc, "btnAbrir").Enabled)
        Assert.True(Ctl(Of Button)(uc, "btnModificar").Enabled)

        ' Las cajas de incremento no aceptan letras.
        Dim Incremento2 = Ctl(Of TextBox)(uc, "txtIncremento2")
        Dim OnKeyPress = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim Letra As New KeyPressEventArgs("x"c), Cifra As New KeyPressEventArgs("5"c)
        OnKeyPress.Invoke(Incremento2, {Letra})
        OnKeyPress.Invoke(Incremento2, {Cifra})
        Assert.True(Letra.Handled)
        Assert.False(Cifra.Handled)

        ' Se escribe el incremento y se sale de la caja: toma la hora y suma el total.
        uc.FindForm().Activate()
        Incremento2.Focus()
        Escribir(uc, "txtIncremento2", "300")
        Ctl(Of TextBox)(uc, "txtIncremento3").Focus()
        Application.DoEvents()
        Assert.Equal("$300.00", Incremento2.Text)
        Assert.Equal("1,500.00", Ctl(Of TextBox)(uc, "txtTotalDeEfectivo").Text)
        ' Con un segundo punto el incremento no es un importe: al salir de la caja vale cero y no toma hora.
        Escribir(uc, "txtIncremento3", "50..")
        Ctl(Of TextBox)(uc, "txtIncremento4").Focus()
        Application.DoEvents()
        Assert.Equal("$0.00", Ctl(Of TextBox)(uc, "txtIncremento3").Text)
        Assert.Equal("", Ctl(Of TextBox)(uc, "txtHoraIncremento3").Text)

        Pulsar(uc, "btnModificar")
        Assert.Equal({"La caja no. " & Ajustes("Caja") & " será incrementada, desea continuar...?", "Fondo de caja modificado. Incremento aplicado"}, Mensajes)
        Assert.Equal(200D, CDec(DeHoy("[Importe de incremento 1]")))
        Assert.Equal(300D, CDec(DeHoy("[Importe de incremento 2]")))
        Assert.InRange(Atraso("[Hora de incremento 2]"), 0L, 120L)
        Assert.True(uc.IsDisposed)
    End Sub

    <Fact>
    Public Sub UnDiaCerradoNoAdmiteMovimientos()
        PrepararHoy(True)
        Dim uc = AbrirDesdeElMenu("Caja", "Abrir caja")
        Assert.Equal({"La caja esta cerrada y no puede agregar mas movimientos. Verifique..."}, Mensajes)
        Assert.False(Ctl(Of Button)(uc, "btnAbrir").Enabled)
        Assert.False(Ctl(Of Button)(uc, "btnModificar").Enabled)
        Assert.False(Ctl(Of TextBox)(uc, "txtIncremento2").Enabled)

        ' Abierto en pantalla y cerrado en la base antes de guardar el incremento: no se guarda.
        PrepararHoy(False)
        uc = AbrirDesdeElMenu("Caja", "Abrir caja")
        ValorDe("UPDATE AVI003EDC SET [Caja cerrada] = 1 WHERE Almacen = @p0 AND Caja = @p1 AND [Fecha de operacion] = CURDATE()",
                  CInt(Ajustes("Almacen")), CInt(Ajustes("Caja")))
        Pulsar(uc, "btnModificar")
        Assert.Equal("Ocurrió un error al modificar el fondo de caja", Mensajes.Last())
        Assert.Equal(0D, CDec(DeHoy("[Importe de incremento 2]")))
        Assert.False(uc.IsDisposed)
    End Sub

End Class
