''' <summary>
''' Test form that passes the warehouse, register and operation values from its text boxes to
''' GenerarCFDI3_2 with stamping requested, then shows the returned message and UUID.
''' </summary>
Public Class frmTstFactura

    ''' <summary>
    ''' Nothing in this form assigns Server or BaseDD, so both stay empty.
    ''' </summary>
    Private Server As String = ""
    Private BaseDD As String = ""

    Dim gCFDI As New clsFactura

    Private Sub btnRegistrar_Click(sender As Object, e As EventArgs) Handles btnRegistrar.Click

        Dim Timbrar As Boolean = True
        Dim Error_Msg As String = ""
        Dim cUUID As String = ""
        gCFDI.GenerarCFDI3_2(Server, BaseDD, txtAlmacen.Text, txtCaja.Text, txtOperacion.Text, 1, "ingreso", Timbrar, False, Error_Msg, cUUID)
        MsgBox(Error_Msg & " " & cUUID)

    End Sub

    Private Sub frmTstFactura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim oVenta As Integer = 0
        Dim oComp As Integer = 0
        ' The Integer zeros become the text "0" through implicit conversion.
        txtAlmacen.Text = oVenta
        txtCaja.Text = oComp
    End Sub
End Class
