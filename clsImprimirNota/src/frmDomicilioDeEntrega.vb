''' <summary>
''' A Windows form that saves or removes the delivery address linked to one operation, identified by
''' server, database, store, register and operation number. The caller must set those five
''' write-only properties before showing the form. Registering first checks that the address and
''' colonia boxes are filled, then sends every text box to oMantOpCaja. Deleting asks for
''' confirmation first. Both paths read a "Resultado" column from the returned reader, warn only on
''' "NOK", and hide the form rather than closing it.
''' </summary>
Public Class frmDomicilioDeEntrega

    ''' <summary>
    ''' This single instance carries out both the save and the delete calls, and each of those calls
    ''' returns an open data reader.
    ''' </summary>
    Private oMantOpCaja As New evdeRia.clsMantOpCaja
    ''' <summary>
    ''' These fields stay empty or zero unless the caller sets the matching property, and they are
    ''' passed unchanged to every database call.
    ''' </summary>
    Private pSVR As String = ""
    Private pBDD As String = ""
    Private pALM As Integer = 0
    Private pCJA As Integer = 0
    Private pOPE As Long = 0

    Public WriteOnly Property Servidor As String
        Set(value As String)
            Me.pSVR = value
        End Set
    End Property
    Public WriteOnly Property BaseDeDatos As String
        Set(value As String)
            Me.pBDD = value
        End Set
    End Property
    Public WriteOnly Property Almacen As Integer
        Set(value As Integer)
            Me.pALM = value
        End Set
    End Property
    Public WriteOnly Property Caja As Integer
        Set(value As Integer)
            Me.pCJA = value
        End Set
    End Property
    Public WriteOnly Property Operacion As Long
        Set(value As Long)
            Me.pOPE = value
        End Set
    End Property

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        Call Me.BorrarDomicilioDeEntrega()
    End Sub

    Private Sub btnRegistrar_Click(sender As Object, e As EventArgs) Handles btnRegistrar.Click

        Dim ok As Boolean = True
        Dim msgErr As Object = Nothing

        ' msgErr is filled by reference and holds the joined messages when validation fails.
        ok = Me.ValidarInformacion(msgErr)

        If ok = True Then
            Call Me.RegistrarDomicilioDeEntrega()
        Else
            MsgBox(msgErr, MsgBoxStyle.Exclamation, "SE HAN DETECTADO ERRORES")
        End If

    End Sub

    ''' <summary>
    ''' All checks run, so every problem shows in one message box. With both boxes blank, the text
    ''' is the address message followed by the colonia message. With only the colonia blank, Nothing
    ''' &amp; text gives just the colonia message.
    ''' </summary>
    Private Function ValidarInformacion(ByRef MensajesDeError As Object) As Boolean
        Dim ok As Boolean = True

        MensajesDeError = Nothing

        If Me.tbDomicilio.Text.Trim.Length = 0 Then
            MensajesDeError = "Debe especificar el Domicilio de entrega. "
            ok = False
        End If

        If Me.tbColonia.Text.Trim.Length = 0 Then
            MensajesDeError = MensajesDeError & "Debe especificar la colonia de entrega. "
            ok = False
        End If

        Return ok

    End Function

    Private Sub RegistrarDomicilioDeEntrega()
        Dim rdr As SqlClient.SqlDataReader = Nothing
        Dim Domicilio As Object = Nothing
        Dim EntreCalles As Object = Nothing
        Dim Colonia As Object = Nothing
        Dim Municipio As Object = Nothing
        Dim Estado As Object = Nothing
        Dim Referencia As Object = Nothing
        Dim Recibe As Object = Nothing
        Dim Observaciones As Object = Nothing

        ' Each blank or whitespace-only box becomes DBNull.Value, so the field is sent as NULL
        ' instead of an empty string. Non-blank text is sent trimmed.
        If Me.tbDomicilio.Text.Trim.Length > 0 Then
            Domicilio = Me.tbDomicilio.Text.Trim
        Else
            Domicilio = DBNull.Value
        End If

        If Me.tbEntreCalles.Text.Trim.Length > 0 Then
            EntreCalles = Me.tbEntreCalles.Text.Trim
        Else
            EntreCalles = DBNull.Value
        End If

        If Me.tbColonia.Text.Trim.Length > 0 Then
            Colonia = Me.tbColonia.Text.Trim
        Else
            Colonia = DBNull.Value
        End If

        If Me.tbMunicipio.Text.Trim.Length > 0 Then
            Municipio = Me.tbMunicipio.Text.Trim
        Else
            Municipio = DBNull.Value
        End If

        If Me.tbEstado.Text.Trim.Length > 0 Then
            Estado = Me.tbEstado.Text.Trim
        Else
            Estado = DBNull.Value
        End If

        If Me.tbReferencia.Text.Trim.Length > 0 Then
            Referencia = Me.tbReferencia.Text.Trim
        Else
            Referencia = DBNull.Value
        End If

        If Me.tbRecibe.Text.Trim.Length > 0 Then
            Recibe = Me.tbRecibe.Text.Trim
        Else
            Recibe = DBNull.Value
        End If

        If Me.tbObservaciones.Text.Trim.Length > 0 Then
            Observaciones = Me.tbObservaciones.Text.Trim
        Else
            Observaciones = DBNull.Value
        End If

        ' The database name comes before the server name here, which is the reverse of the
        ' property order.
        rdr = Me.oMantOpCaja.RegrabarDomicilioDeEntrega(pBDD, pSVR, pALM, pCJA, pOPE, Domicilio, _
                                                        EntreCalles, Colonia, Municipio, Estado, Referencia, _
                                                        Recibe, Observaciones)

        ' If the reader returns no rows, no warning appears. Only an explicit "NOK" result tells
        ' the user anything.
        If rdr.HasRows Then
            rdr.Read()

            ' The column value is compared late-bound as an Object.
            If rdr("Resultado") = "NOK" Then
                MsgBox("No se actualizó el domicilio de entrega. Notifique a su Administrador de sistemas.")
            End If

        End If
        rdr.Close()

        ' Hide keeps the form instance and its text box contents, so a caller that reuses the form
        ' will see the previous values.
        Me.Hide()

    End Sub

    Private Sub BorrarDomicilioDeEntrega()
        Dim rdr As SqlClient.SqlDataReader = Nothing
        Dim eliminar As MsgBoxResult

        ' DefaultButton2 makes "No" the default, so pressing Enter does not delete.
        eliminar = MsgBox("Desea eliminar el domicilio de entrega de ésta nota?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ELIMINAR DOMICILIO DE ENTREGA")

        If eliminar = MsgBoxResult.Yes Then
            rdr = Me.oMantOpCaja.BorrarDomicilioDeEntrega(pBDD, pSVR, pALM, pCJA, pOPE)

            If rdr.HasRows Then
                rdr.Read()

                If rdr("Resultado") = "NOK" Then
                    MsgBox("No se eliminó el domicilio de entrega. Notifique a su Administrador de sistemas.")
                End If

            End If
            rdr.Close()

        End If

        ' The form is hidden whether or not the user confirmed the deletion.
        Me.Hide()

    End Sub

End Class
