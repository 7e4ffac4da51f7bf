' Wraps the lookups a sales screen needs, each taking a database name and server and asking a
' shared object (oMantCotizaciones, oMantClientes, oConsSubClientes, oMantVendedor) for the data.
' Results go back through the return value, ByRef parameters, a combo box or a grid. The client
' lookup reads one DataSet with the tables "Saldo", "Cliente" and "AddendasXCliente". It first
' derives a credit alert and the amount already charged from the balance row, and the later client
' fields and available credit use that amount. The reader-based lookups close their reader before
' returning. Two small helpers turn any input into a Decimal and step it by one, never going below
' zero on the way down.
Imports clsBuscarCotizacion
Module mdlFuncionesGenerales
    '10-Ene-2015:************************************************************************************************
    Public Function BuscarInformacionDeCotizacion(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Almacen As Integer, ByVal Cotizacion As Long) As DataSet
        Dim rs As New DataSet
        'Cargamos Encabezado
        rs = oMantCotizaciones.DSDatosCotizacion(BaseDeDatos, Servidor, Almacen, Cotizacion)
        ' Returns the quotation DataSet exactly as oMantCotizaciones supplies it. The New DataSet
        ' created above is replaced by that result, so it is never used.
        BuscarInformacionDeCotizacion = rs
    End Function
    '31-Mar-2015:************************************************************************************************
    Public Function BuscarInformacionDelCliente(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Cliente As Integer, ByRef RFCCliente As Object, ByVal ManejaSistemaDePuntos As Boolean, _
    ByRef LimiteDeCredito As Decimal, ByRef Disponible As Decimal, ByRef Alerta As String, _
    ByRef PersonaFoM As String, ByRef usoCFDIxCliente As String, ByRef FacturarModoPrueba As Integer, ByRef Addenda As String, ByRef ClaveRegimenFiscal As Object, ByRef RegimenFiscal As String, _
    Optional ByRef Nombre As String = "", Optional ByRef Lista As String = "", Optional ByRef Empresa As String = "", Optional ByRef Informacion As String = "", _
    Optional ByRef PuntosAcumulados As String = "", Optional ByRef PuntosXVenta As String = "", Optional ByRef PuntosXVenta1 As String = "") As Boolean

        Dim rs As DataSet
        Dim rsDetalleDeSaldo As SqlClient.SqlDataReader = Nothing
        Dim rsLimitesDeCredito As SqlClient.SqlDataReader = Nothing
        Dim TotalCobrado As Decimal = 0.0

        ' The result becomes True only when the "Cliente" table has a row. The balance and addenda
        ' blocks do not change it.
        BuscarInformacionDelCliente = False

        'Buscamos la información del cliente
        rs = oMantClientes.DSInformacionGeneralCliente(BaseDeDatos, Servidor, Cliente)

        'Verificamos el saldo
        With rs
            ' With no balance row, Alerta keeps whatever the caller passed in. TotalCobrado also
            ' stays 0, so Disponible below equals the full credit limit.
            If .Tables("Saldo").Rows.Count > 0 Then

                Dim TotalAdeudo As Decimal = 0.0
                Dim LimiteAdeudo As Decimal = 0.0
                Dim LimiteNegacion As Decimal = 0.0
                ' A non-numeric or null value leaves its amount at 0. A limit of 0 switches off
                ' its check below, and a balance of 0 skips both checks.
                If IsNumeric(.Tables("Saldo").Rows(0).Item("Saldo")) Then
                    TotalAdeudo = CDec(.Tables("Saldo").Rows(0).Item("Saldo"))
                End If
                If IsNumeric(.Tables("Saldo").Rows(0).Item("Limite para notificacion de adeudo")) Then
                    LimiteAdeudo = CDec(.Tables("Saldo").Rows(0).Item("Limite para notificacion de adeudo"))
                End If
                If IsNumeric(.Tables("Saldo").Rows(0).Item("Limite para negacion de credito")) Then
                    LimiteNegacion = CDec(.Tables("Saldo").Rows(0).Item("Limite para negacion de credito"))
                End If
                'Alerta: W = Verde, Y = Amarillo, R = Rojo
                Alerta = "W"
                ' The red check runs first, and the yellow check runs only while Alerta is still
                ' "W". Example: notify limit 1000, deny limit 2000. A balance of 1500 gives "Y"
                ' followed by the balance text, and 2500 gives "R" followed by the balance text.
                ' Callers must read the first character for the colour and the rest for the
                ' amount.
                If TotalAdeudo > 0 Then
                    If LimiteNegacion > 0 Then
                        If TotalAdeudo >= LimiteNegacion Then
                            Alerta = "R" & TotalAdeudo.ToString.Trim
                        End If
                    End If
                    If Alerta = "W" Then
                        If LimiteAdeudo > 0 Then
                            If TotalAdeudo >= LimiteAdeudo Then
                                Alerta = "Y" & TotalAdeudo.ToString.Trim
                            End If
                        End If
                    End If
                End If
                ' Disponible is computed from this charged total, not from the Saldo balance used
                ' for the alert. A non-numeric value counts as 0.
                TotalCobrado = IIf(IsNumeric(.Tables("Saldo").Rows(0).Item("Total Cobrado")), .Tables("Saldo").Rows(0).Item("Total Cobrado"), 0)
            End If

            ' Every client field is taken from the first row only. Without a row, none of the
            ' ByRef outputs in this block are touched.
            If .Tables("Cliente").Rows.Count > 0 Then
                Nombre = .Tables("Cliente").Rows(0).Item("Nombre").ToString.Trim
                ' An empty company value becomes an empty string.
                Empresa = IIf(Len(.Tables("Cliente").Rows(0).Item("Empresa").ToString.Trim) > 0, .Tables("Cliente").Rows(0).Item("Empresa").ToString.Trim, "")
                ' An empty price-list value becomes 0, which the ByRef String receives as text.
                Lista = IIf(Len(.Tables("Cliente").Rows(0).Item("Lista de precios asignada").ToString.Trim) = 0, 0, .Tables("Cliente").Rows(0).Item("Lista de precios asignada"))
                ' The summary repeats the available-credit formula used below (limit minus
                ' TotalCobrado). Format needs the limit and points columns to hold numbers; a null
                ' there would fail the arithmetic or the formatting.
                Informacion = .Tables("Cliente").Rows(0).Item("Nombre").ToString.Trim & vbCrLf & _
                              "R.F.C.:     " & .Tables("Cliente").Rows(0).Item("RFC").ToString.Trim & vbCrLf & _
                              "Limite Cre: " & Format(.Tables("Cliente").Rows(0).Item("Limite de credito"), "$###,###,###,##0.00####") & vbCrLf & _
                              "Disponible: " & Format(.Tables("Cliente").Rows(0).Item("Limite de credito") - TotalCobrado, "$###,###,###,##0.00####") & vbCrLf & _
                              "Domicilio:  " & .Tables("Cliente").Rows(0).Item("Calle").ToString.Trim & " " & .Tables("Cliente").Rows(0).Item("NoExterior").ToString.Trim & " " & .Tables("Cliente").Rows(0).Item("NoInterior").ToString.Trim & vbCrLf & _
                              "Colonia:    " & .Tables("Cliente").Rows(0).Item("NombreColonia").ToString.Trim & vbCrLf & _
                              "Localidad:  " & .Tables("Cliente").Rows(0).Item("NombreLocalidad").ToString.Trim & vbCrLf & _
                              "Referencia: " & .Tables("Cliente").Rows(0).Item("Referencia").ToString.Trim & vbCrLf & _
                              "Municipio:  " & .Tables("Cliente").Rows(0).Item("NombreMunicipio").ToString.Trim & vbCrLf & _
                              "Estado:     " & .Tables("Cliente").Rows(0).Item("NombreEstado").ToString.Trim & vbCrLf & _
                              "País:       " & .Tables("Cliente").Rows(0).Item("NombrePais").ToString.Trim & " C.P.: " & .Tables("Cliente").Rows(0).Item("CodigoPostal").ToString.Trim & vbCrLf & _
                              "Telefono:   " & .Tables("Cliente").Rows(0).Item("Telefono").ToString.Trim & " Movil: " & .Tables("Cliente").Rows(0).Item("Movil").ToString.Trim & vbCrLf & _
                              "e-mail:     " & .Tables("Cliente").Rows(0).Item("e-mail1").ToString.Trim & vbCrLf & _
                              "e-mail:     " & .Tables("Cliente").Rows(0).Item("e-mail2").ToString.Trim & vbCrLf & _
                              "Reg.Fiscal: " & .Tables("Cliente").Rows(0).Item("ClaveRegimenFiscal").ToString.Trim & " " & .Tables("Cliente").Rows(0).Item("RegimenFiscal").ToString.Trim & vbCrLf & _
                              "PUNTOS:     " & Format(.Tables("Cliente").Rows(0).Item("Puntos acumulados"), "###,###,###,##0.00####") & vbCrLf & _
                              "Lista:      " & .Tables("Cliente").Rows(0).Item("Lista de precios asignada").ToString.Trim & vbCrLf & _
                              "EMPRESA:    " & _
                              IIf(Len(.Tables("Cliente").Rows(0).Item("Empresa").ToString.Trim) > 0, .Tables("Cliente").Rows(0).Item("Empresa").ToString.Trim, "") & " " & _
                              IIf(Len(.Tables("Cliente").Rows(0).Item("NombreEmpresa").ToString.Trim) > 0, .Tables("Cliente").Rows(0).Item("NombreEmpresa").ToString.Trim, "")

                PersonaFoM = .Tables("Cliente").Rows(0).Item("PersonaFisicaOMoral").ToString.Trim
                RFCCliente = .Tables("Cliente").Rows(0).Item("RFC").ToString.Trim
                ClaveRegimenFiscal = .Tables("Cliente").Rows(0).Item("ClaveRegimenFiscal").ToString.Trim
                RegimenFiscal = .Tables("Cliente").Rows(0).Item("RegimenFiscal").ToString.Trim
                usoCFDIxCliente = .Tables("Cliente").Rows(0).Item("UsoCFDI").ToString.Trim
                ' The test-billing flag is reset to 0 whenever a client row exists, whatever the
                ' caller passed in.
                FacturarModoPrueba = 0
                ' A zero limit forces both outputs to 0, so a client without credit never gets a
                ' negative Disponible. With a limit, Disponible can go negative. Example: limit
                ' 5000, charged 1200, gives 3800, while charged 6000 gives -1000.
                If .Tables("Cliente").Rows(0).Item("Limite de credito") = 0 Then
                    Disponible = 0.0
                    LimiteDeCredito = 0.0
                Else
                    LimiteDeCredito = .Tables("Cliente").Rows(0).Item("Limite de credito")
                    Disponible = .Tables("Cliente").Rows(0).Item("Limite de credito") - TotalCobrado
                End If
                ' With points enabled, only PuntosAcumulados is filled, and the two PuntosXVenta
                ' outputs keep the caller's values. With points disabled, all three are set to
                ' zero.
                If ManejaSistemaDePuntos = True Then
                    PuntosAcumulados = .Tables("Cliente").Rows(0).Item("Puntos acumulados")
                Else
                    PuntosAcumulados = 0
                    PuntosXVenta = 0
                    PuntosXVenta1 = 0
                End If
                BuscarInformacionDelCliente = True
            Else
                BuscarInformacionDelCliente = False
            End If

            ' Addenda is overwritten only when an addenda row exists, even if no client row was
            ' found. Otherwise the caller's value stays.
            If .Tables("AddendasXCliente").Rows.Count > 0 Then
                Addenda = .Tables("AddendasXCliente").Rows(0).Item("Addenda")
            End If

        End With

    End Function
    '01-Jun-2016:************************************************************************************************
    Public Function BuscarInformacionSubCliente(ByVal BaseDeDatos As String, ByVal Servidor As String, ByRef cboSubCliente As ComboBox, ByRef ArrSubCliente As Object) As Boolean
        Dim RsSubClientes As SqlClient.SqlDataReader = Nothing

        BuscarInformacionSubCliente = False

        'Consultamos los Sub clientes
        RsSubClientes = oConsSubClientes.ConsultaSubClientesPorNombre(BaseDeDatos, Servidor)
        ' The combo box and its companion array are filled only when rows exist. "Sub cliente" and
        ' "Descripcion" are the column names passed to LlenarCombo. With no rows the combo is left
        ' as it was, and the function returns False.
        If RsSubClientes.HasRows = True Then
            oProcGenerales.LlenarCombo(cboSubCliente, ArrSubCliente, RsSubClientes, "Sub cliente", "Descripcion")
            BuscarInformacionSubCliente = True
        Else
            BuscarInformacionSubCliente = False
        End If
        ' The reader is closed on both paths, so no connection-bound reader is left open.
        RsSubClientes.Close()

    End Function
    '31-Mar-2015:************************************************************************************************
    Public Function BuscarInformacionDelVendedor(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Vendedor As Integer, _
    Optional ByRef NombreDelVendedor As String = "", Optional ByRef PorcentajeDeComision As String = "") As Boolean

        Dim rsDatosVendedor As SqlClient.SqlDataReader = Nothing

        BuscarInformacionDelVendedor = False

        rsDatosVendedor = oMantVendedor.ConsultaDatosVendedor(BaseDeDatos, Servidor, Vendedor)
        ' Only the first row is read. The outputs are left unchanged when the seller is not found.
        If rsDatosVendedor.HasRows = True Then
            rsDatosVendedor.Read()
            NombreDelVendedor = rsDatosVendedor("Nombre").ToString.Trim
            ' The commission comes back as trimmed text, so callers must convert it before doing
            ' arithmetic.
            PorcentajeDeComision = rsDatosVendedor("Porcentaje de comision").ToString.Trim
            BuscarInformacionDelVendedor = True
        Else
            BuscarInformacionDelVendedor = False
        End If
        rsDatosVendedor.Close()

    End Function
    '31-Mar-2015:************************************************************************************************
    Public Function BuscarDetalleDeCotizacion(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Almacen As Integer, ByVal Cotizacion As Long, ByRef dgv As DataGridView) As Boolean

        Dim rsDatosCotizacionDetalle As SqlClient.SqlDataReader = Nothing
        Dim Registro() As String
        Dim Serie As String = ""

        BuscarDetalleDeCotizacion = False

        ' The grid is cleared before the query, so it ends up empty when the quotation has no
        ' detail rows.
        dgv.Rows.Clear()
        rsDatosCotizacionDetalle = oMantCotizaciones.DatosCotizacionDetalle(BaseDeDatos, Servidor, Almacen, Cotizacion)
        If rsDatosCotizacionDetalle.HasRows = True Then
            While rsDatosCotizacionDetalle.Read()
                ' A blank serial number is normalised to an empty string before it goes into the
                ' row.
                If Len(rsDatosCotizacionDetalle("Numero de serie").ToString.Trim) = 0 Then
                    Serie = ""
                Else
                    Serie = rsDatosCotizacionDetalle("Numero de serie").ToString.Trim
                End If
                With dgv
                    ' The array order must match the grid's column order exactly, because Rows.Add
                    ' places the values by position. The seventh value is the gross amount before
                    ' discount. Example: quantity 2.5 at price 100 shows "250.00", and the
                    ' discount is shown in its own column.
                    Registro = {rsDatosCotizacionDetalle("Secuencia"), rsDatosCotizacionDetalle("Producto").ToString.Trim, rsDatosCotizacionDetalle("Descripcion").ToString.Trim, Format(rsDatosCotizacionDetalle("Cantidad"), "###,##0.000"), rsDatosCotizacionDetalle("Unidad").ToString.Trim, _
                    Format(rsDatosCotizacionDetalle("Precio unitario"), "###,###,##0.00"), Format(rsDatosCotizacionDetalle("Cantidad") * rsDatosCotizacionDetalle("Precio unitario"), "###,###,##0.00"), Format(rsDatosCotizacionDetalle("Importe de descuento"), "###,###,##0.00"), Serie.Trim, _
                    Format(rsDatosCotizacionDetalle("Impuestos retenidos"), "###,###,##0.00"), Format(rsDatosCotizacionDetalle("Impuestos trasladados"), "###,###,##0.00"), Format(rsDatosCotizacionDetalle("Importe de aportacion excenta"), "###,###,##0.00"), rsDatosCotizacionDetalle("Valor significativo"), rsDatosCotizacionDetalle("Lista de precios")}
                    .Rows.Add(Registro)
                End With
            End While
            BuscarDetalleDeCotizacion = True
        Else
            BuscarDetalleDeCotizacion = False
        End If
        ' The reader is closed whether or not rows were found.
        rsDatosCotizacionDetalle.Close()

    End Function
    '01-Abr-2015:************************************************************************************************
    Public Function ClicEnBtnIncrementa(ByVal Base As Object) As Decimal
        Dim Numero As Decimal = 0.0
        ' Any non-numeric input, such as empty text or Nothing, starts from 0, so the result is 1.
        ' Example: "2.5" returns 3.5.
        If IsNumeric(Base) = True Then
            Numero = CDec(Base)
        End If
        Numero += 1
        ClicEnBtnIncrementa = Numero
    End Function
    '01-Abr-2015:************************************************************************************************
    Public Function ClicEnBtnDisminuye(ByVal Base As Object) As Decimal
        Dim Numero As Decimal = 0.0
        If IsNumeric(Base) = True Then
            Numero = CDec(Base)
        End If
        Numero -= 1
        ' The result is clamped at zero. Example: "0.5" becomes -0.5 and is returned as 0, and
        ' non-numeric input also returns 0.
        If Numero < 0 Then Numero = 0.0
        ClicEnBtnDisminuye = Numero
    End Function
    '********************************************************************************************************
End Module
