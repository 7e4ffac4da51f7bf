' A user control that shows one supplier's details from the database. Setting Cliente stores the
' id and reloads the form at once. The reload first resets every text box to its default. It then
' reads the supplier row using the Servidor and BaseDeDatos values. When that row names a company,
' a second query fetches the company's name. Servidor and BaseDeDatos must therefore be set before
' Cliente, or the query runs with empty connection values.
Imports evdeRia.clsMantProveedores
Imports System.Data.SqlClient

Public Class ucConsultaInformacion
    Dim pProveedor As Integer = 0
    Dim pServidor As String = ""
    Dim pBaseDeDatos As String = ""
    Dim oMantEmpresas As New evdeRia.clsMantEmpresas
    Dim oMantProveedores As New evdeRia.clsMantProveedores


    ''' <summary>
    ''' Every assignment reloads the text boxes, even one that repeats the current id.
    ''' </summary>
    Public Property Cliente() As Integer
        Get
            Cliente = pProveedor
        End Get
        Set(ByVal Value As Integer)
            pProveedor = Value
            MoverDatosRsAFormulario()
        End Set
    End Property
    Public Property Servidor() As String
        Get
            Servidor = pServidor
        End Get
        Set(ByVal Value As String)
            pServidor = Value
        End Set
    End Property
    Public Property BaseDeDatos() As String
        Get
            BaseDeDatos = pBaseDeDatos
        End Get
        Set(ByVal Value As String)
            pBaseDeDatos = Value
        End Set
    End Property

    Private Sub MoverDatosRsAFormulario()
        Dim rs As SqlDataReader = Nothing
        Dim rsEmpresa As SqlDataReader = Nothing

        ' Clearing comes first, so any early exit below leaves the form at its defaults instead of
        ' showing the previous supplier.
        ControlesInicioOperacion()

        If Not IsNumeric(pProveedor) Then
            Exit Sub
        End If

        ' Zero or negative ids never reach the database; for example, Cliente = 0 leaves supplier
        ' 0 and postal code 00000 on screen.
        If pProveedor <= 0 Then
            Exit Sub
        End If
        rs = oMantProveedores.ConsultaDatosProveedores(pBaseDeDatos, pServidor, pProveedor)

        ' When no supplier matches, the reader is closed before leaving and the reset values stay.
        If rs.HasRows = False Then
            rs.Close()
            Exit Sub
        End If

        ' Only the first returned row is read.
        rs.Read()

        txtProveedor.Text = rs.Item("Proveedor")
        ' The trim-or-empty pattern here and below turns a null or blank column into "" and strips
        ' spaces, so " ABC " displays as "ABC".
        txtRFC.Text = IIf(Len(rs.Item("RFC").ToString.Trim) = 0, "", rs.Item("RFC").ToString.Trim)
        txtNombre.Text = IIf(Len(rs.Item("Nombre").ToString.Trim) = 0, "", rs.Item("Nombre").ToString.Trim)
        ' The company lookup runs only when the row has a company id; if that company isn't found,
        ' txtEmpresa keeps its cleared value.
        If Not IsDBNull(rs.Item("Empresa")) Then
            rsEmpresa = oMantEmpresas.ConsultaDatosEmpresa(pBaseDeDatos, pServidor, rs.Item("Empresa"))
            If rsEmpresa.HasRows Then
                rsEmpresa.Read()
                txtEmpresa.Text = rsEmpresa.Item("Nombre")
            End If
            rsEmpresa.Close()
        End If

        txtCalle.Text = IIf(Len(rs.Item("Calle").ToString.Trim) = 0, "", rs.Item("Calle").ToString.Trim)
        txtNoExterior.Text = IIf(Len(rs.Item("NoExterior").ToString.Trim) = 0, "", rs.Item("NoExterior").ToString.Trim)
        txtNoInterior.Text = IIf(Len(rs.Item("NoInterior").ToString.Trim) = 0, "", rs.Item("NoInterior").ToString.Trim)
        txtColonia.Text = IIf(Len(rs.Item("NombreColonia").ToString.Trim) = 0, "", rs.Item("NombreColonia").ToString.Trim)
        txtLocalidad.Text = IIf(Len(rs.Item("NombreLocalidad").ToString.Trim) = 0, "", rs.Item("NombreLocalidad").ToString.Trim)
        txtReferencia.Text = IIf(Len(rs.Item("Referencia").ToString.Trim) = 0, "", rs.Item("Referencia").ToString.Trim)
        txtMunicipio.Text = IIf(Len(rs.Item("NombreMunicipio").ToString.Trim) = 0, "", rs.Item("NombreMunicipio").ToString.Trim)
        txtEstado.Text = IIf(Len(rs.Item("NombreEstado").ToString.Trim) = 0, "", rs.Item("NombreEstado").ToString.Trim)
        txtPais.Text = IIf(Len(rs.Item("NombrePais").ToString.Trim) = 0, "", rs.Item("NombrePais").ToString.Trim)
        txtCodigoPostal.Text = IIf(Len(rs.Item("CodigoPostal").ToString.Trim) = 0, "", rs.Item("CodigoPostal").ToString.Trim)
        txtTelefono1.Text = IIf(Len(rs.Item("Telefono").ToString.Trim) = 0, "", rs.Item("Telefono").ToString.Trim)
        txtMovil.Text = IIf(Len(rs.Item("Movil").ToString.Trim) = 0, "", rs.Item("Movil").ToString.Trim)
        ' The first e-mail column fills txtPaginaWeb and the second fills txtEMail.
        txtPaginaWeb.Text = IIf(Len(rs.Item("e-mail1").ToString.Trim) = 0, "", rs.Item("e-mail1").ToString.Trim)
        txtEMail.Text = IIf(Len(rs.Item("e-mail2").ToString.Trim) = 0, "", rs.Item("e-mail2").ToString.Trim)
        ' The supplier reader stays open through the nested company query and is closed only here.
        rs.Close()
    End Sub

    ''' <summary>
    ''' Sets the blank state that MoverDatosRsAFormulario starts from: supplier 0, postal code
    ''' "00000", and every other box empty.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        txtProveedor.Text = 0
        txtRFC.Text = ""
        txtNombre.Text = ""
        txtEmpresa.Text = ""
        txtCalle.Text = ""
        txtNoExterior.Text = ""
        txtNoInterior.Text = ""
        txtColonia.Text = ""
        txtLocalidad.Text = ""
        txtReferencia.Text = ""
        txtMunicipio.Text = ""
        txtEstado.Text = ""
        txtPais.Text = ""
        txtCodigoPostal.Text = "00000"
        txtTelefono1.Text = ""
        txtMovil.Text = ""
        txtPaginaWeb.Text = ""
        txtEMail.Text = ""

    End Sub

End Class
