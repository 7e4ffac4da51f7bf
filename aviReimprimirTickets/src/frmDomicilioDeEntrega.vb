''' <summary>
''' Records or deletes the delivery address for one sale, keyed by the server, database, store,
''' register and operation passed in through the write-only properties. Register first validates
''' that address and neighborhood are filled, then turns each blank field into a database null and
''' sends all values through oMantOpCaja. Delete asks for confirmation and then makes the matching
''' delete call. Both paths read a single result row, warn when its Resultado is "NOK", close the
''' reader and hide the form.
''' </summary>
Public Class frmDomicilioDeEntrega

    ''' <summary>
    ''' One shared instance serves both the save call and the delete call.
    ''' </summary>
    Dim oMantOpCaja As New evdeRia.clsMantOpCaja
    ''' <summary>
    ''' These keys stay empty or zero until the properties are set, and both data calls pass them
    ''' exactly as stored.
    ''' </summary>
    Dim pSVR As String = ""
    Dim pBDD As String = ""
    Dim pALM As Integer = 0
    Dim pCJA As Integer = 0
    Dim pOPE As Long = 0
    Public WriteOnly Property Servidor As String
        Set(value As String)
            pSVR = value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos As String
        Set(value As String)
            pBDD = value
        End Set
    End Property
    Public WriteOnly Property Almacen As Integer
        Set(value As Integer)
            pALM = value
        End Set
    End Property
    Public WriteOnly Property Caja As Integer
        Set(value As Integer)
            pCJA = value
        End Set
    End Property
    Public WriteOnly Property Operacion As Long
        Set(value As Long)
            pOPE = value
        End Set
    End Property

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click

        BorrarDomicilioDeEntrega()

    End Sub

    Private Sub btnRegistrar_Click(sender As Object, e As EventArgs) Handles btnRegistrar.Click

        Dim InfoOK As Boolean = True
        Dim MensajesDeError As Object = Nothing

        ' MensajesDeError is filled by reference and only carries text when the result is False.
        InfoOK = ValidarInformacion(MensajesDeError)

        If InfoOK Then
            RegistrarDomicilioDeEntrega()
        Else
            ' When both required fields are blank, the two sentences are shown joined in one box.
            MsgBox(MensajesDeError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SE HAN DETECTADO ERRORES")
        End If

    End Sub


#Region "SP"

    Private Function ValidarInformacion(ByRef MensajesDeError As Object) As Boolean

        Dim ret As Boolean = True

        ' It starts at Nothing so that concatenating with it yields just the neighborhood message
        ' when the address is filled.
        MensajesDeError = Nothing

        If tbDomicilio.Text.Trim.Length = 0 Then
            MensajesDeError = "Debe especificar el Domicilio de entrega. "
            ret = False
        End If

        If tbColonia.Text.Trim.Length = 0 Then
            MensajesDeError = MensajesDeError & "Debe especificar la colonia de entrega. "
            ret = False
        End If

        Return ret

    End Function

    Private Sub RegistrarDomicilioDeEntrega()

        Dim drSet As SqlClient.SqlDataReader = Nothing

        Dim _Domicilio As Object = Nothing
        Dim _EntreCalles As Object = Nothing
        Dim _Colonia As Object = Nothing
        Dim _Municipio As Object = Nothing
        Dim _Estado As Object = Nothing
        Dim _Referencia As Object = Nothing
        Dim _Recibe As Object = Nothing
        Dim _Observaciones As Object = Nothing

        ' Each field sends its trimmed text or DBNull, so a blank entry such as "   " is stored as
        ' a database null rather than an empty string.
        If tbDomicilio.Text.Trim.Length > 0 Then
            _Domicilio = tbDomicilio.Text.Trim
        Else
            _Domicilio = System.DBNull.Value
        End If

        If tbEntreCalles.Text.Trim.Length > 0 Then
            _EntreCalles = tbEntreCalles.Text.Trim
        Else
            _EntreCalles = System.DBNull.Value
        End If

        If tbColonia.Text.Trim.Length > 0 Then
            _Colonia = tbColonia.Text.Trim
        Else
            _Colonia = System.DBNull.Value
        End If

        If tbMunicipio.Text.Trim.Length > 0 Then
            _Municipio = tbMunicipio.Text.Trim
        Else
            _Municipio = System.DBNull.Value
        End If

        If tbEstado.Text.Trim.Length > 0 Then
            _Estado = tbEstado.Text.Trim
        Else
            _Estado = System.DBNull.Value
        End If

        If tbReferencia.Text.Trim.Length > 0 Then
            _Referencia = tbReferencia.Text.Trim
        Else
            _Referencia = System.DBNull.Value
        End If

        If tbRecibe.Text.Trim.Length > 0 Then
            _Recibe = tbRecibe.Text.Trim
        Else
            _Recibe = System.DBNull.Value
        End If

        If tbObservaciones.Text.Trim.Length > 0 Then
            _Observaciones = tbObservaciones.Text.Trim
        Else
            _Observaciones = System.DBNull.Value
        End If

        ' The database name comes before the server name in this call's argument order.
        drSet = oMantOpCaja.RegrabarDomicilioDeEntrega(pBDD, pSVR, pALM, pCJA, pOPE, _Domicilio, _EntreCalles, _Colonia, _Municipio, _Estado, _Referencia, _Recibe, _Observaciones)

        ' An empty result is treated as success and shows no message.
        If drSet.HasRows Then

            drSet.Read()

            ' Only the exact value "NOK" counts as failure, and any other value passes silently.
            If drSet.Item("Resultado") = "NOK" Then

                MsgBox("No se actualizó el domicilio de entrega. Notifique a su Administrador de sistemas.")

            End If

        End If

        ' The reader is closed whether or not a row came back.
        drSet.Close()

        ' Hide keeps the form instance and its key fields alive rather than disposing it.
        Me.Hide()

    End Sub


    Private Sub BorrarDomicilioDeEntrega()

        Dim drSet As SqlClient.SqlDataReader = Nothing

        ' DefaultButton2 makes No the default, so pressing Enter does not delete.
        If MsgBox("Desea eliminar el domicilio de entrega de ésta nota?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "ELIMINAR DOMICILIO DE ENTREGA") = vbYes Then

            drSet = oMantOpCaja.BorrarDomicilioDeEntrega(pBDD, pSVR, pALM, pCJA, pOPE)

            If drSet.HasRows Then

                drSet.Read()

                If drSet.Item("Resultado") = "NOK" Then

                    MsgBox("No se eliminó el domicilio de entrega. Notifique a su Administrador de sistemas.")

                End If

            End If

            drSet.Close()

        End If

        ' The form hides even when the user answers No.
        Me.Hide()

    End Sub


#End Region

End Class
