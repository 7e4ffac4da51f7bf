' Plain stand-in for the stamp-package purchase check: it answers as for a customer with no package.
''' <summary>
''' Paquete de timbres que compró el cliente (credenciales del PAC, timbres restantes, fechas) y conteo de
''' cada timbre usado. Sin paquete, InformacionDePaqueteClienteParaGenerarFacturas devuelve SinPaquete (mayor
''' que cero) y ContabilizarUnTimbreUtilizado se niega, así el timbrado y la cancelación se detienen en la
''' revisión con su propio mensaje. Solo la llamada de una prueba a AsignarPaquete pone un paquete.
''' </summary>
Public Class clsTimbres

    Public Const SinPaquete As Integer = 1

    Private Class Paquete
        Public Cliente As Integer
        Public Numero As Integer
        Public UsuarioPAC As String
        Public PasswordPAC As String
        Public Disponibles As Integer
        Public ParaNotificar As Integer
        Public FechaInicial As String
        Public FechaVigencia As String
    End Class

    Private Shared PaqueteContratado As Paquete = Nothing

    ''' <summary>
    ''' Solo para pruebas: pone (o quita, con Disponibles &lt; 0) el paquete que responde esta clase.
    ''' </summary>
    Public Shared Sub AsignarPaquete(ByVal Cliente As Integer, ByVal Numero As Integer, ByVal UsuarioPAC As String,
                                     ByVal PasswordPAC As String, ByVal Disponibles As Integer, ByVal ParaNotificar As Integer,
                                     ByVal FechaInicial As String, ByVal FechaVigencia As String)
        If Disponibles < 0 Then
            PaqueteContratado = Nothing
            Exit Sub
        End If
        PaqueteContratado = New Paquete With {.Cliente = Cliente, .Numero = Numero, .UsuarioPAC = UsuarioPAC,
                                              .PasswordPAC = PasswordPAC, .Disponibles = Disponibles,
                                              .ParaNotificar = ParaNotificar, .FechaInicial = FechaInicial,
                                              .FechaVigencia = FechaVigencia}
    End Sub

    ''' <summary>
    ''' Devuelve 0 y llena los datos del paquete, o SinPaquete sin tocarlos. Los argumentos van por posición:
    ''' cliente, paquete, usuario y contraseña del PAC, timbres disponibles, límite para avisar, fecha inicial, vigencia.
    ''' </summary>
    Public Function InformacionDePaqueteClienteParaGenerarFacturas(ByRef Cliente As Object, ByRef Numero As Object,
                                                                   ByRef UsuarioPAC As Object, ByRef PasswordPAC As Object,
                                                                   ByRef Disponibles As Object, ByRef ParaNotificar As Object,
                                                                   ByRef FechaInicial As Object, ByRef FechaVigencia As Object) As Integer
        If PaqueteContratado Is Nothing Then Return SinPaquete
        With PaqueteContratado
            Cliente = .Cliente : Numero = .Numero
            UsuarioPAC = .UsuarioPAC : PasswordPAC = .PasswordPAC
            Disponibles = .Disponibles : ParaNotificar = .ParaNotificar
            FechaInicial = .FechaInicial : FechaVigencia = .FechaVigencia
        End With
        Return 0
    End Function

    ''' <summary>
    ''' Descuenta un timbre del paquete. Sin paquete o sin timbres restantes devuelve False con Codigo y Mensaje.
    ''' </summary>
    Public Function ContabilizarUnTimbreUtilizado(ByVal Cliente As Object, ByVal Numero As Object,
                                                  ByRef Codigo As String, ByRef Mensaje As String) As Boolean
        If PaqueteContratado Is Nothing Then
            Codigo = "ERR.PAQUETE"
            Mensaje = "No existe un paquete de timbres contratado."
            Return False
        End If
        If PaqueteContratado.Disponibles <= 0 Then
            Codigo = "ERR.TIMBRES"
            Mensaje = "El paquete de timbres no tiene timbres disponibles."
            Return False
        End If
        PaqueteContratado.Disponibles -= 1
        Return True
    End Function

End Class
