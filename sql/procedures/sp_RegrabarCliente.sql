-- Changes a customer's data (evdeRia.clsMantClientes.RegrabarDatosCliente, brireBex.ucClientes). Status row:
-- Resultado 'OK', or 'NOK' when the customer does not exist. No host customer (0) is kept as none.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarCliente(IN Cliente INT, IN RFC VARCHAR(15), IN Nombre VARCHAR(254), IN Empresa INT,
    IN Calle VARCHAR(254), IN NoExterior VARCHAR(10), IN NoInterior VARCHAR(10), IN Colonia VARCHAR(254),
    IN Localidad VARCHAR(254), IN Referencia VARCHAR(254), IN Municipio VARCHAR(60), IN Estado VARCHAR(40), IN Pais VARCHAR(60),
    IN CodigoPostal VARCHAR(5), IN Telefono VARCHAR(15), IN Movil VARCHAR(15), IN email1 VARCHAR(150), IN email2 VARCHAR(150),
    IN LimiteDeCredito DOUBLE, IN ListaDePreciosAsignada INT, IN Activo BOOLEAN, IN PuntosAcumulados DOUBLE, IN Host BOOLEAN,
    IN ClienteInvitado BOOLEAN, IN ClienteHost INT, IN EnviarPDF BOOLEAN, IN EnviarXML BOOLEAN, IN FacturarModoPrueba INT,
    IN NumRegIdTrib VARCHAR(40), IN RfcEmisorCtaOrd VARCHAR(13), IN NomBancoOrdExt VARCHAR(300), IN ClaveRegimenFiscal INT,
    IN RegimenFiscal VARCHAR(1000), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    IF NOT EXISTS (SELECT 1 FROM AVI023CLI c WHERE c.Cliente = Cliente) THEN
        SELECT 'NOK' AS Resultado;
    ELSE
        UPDATE AVI023CLI c
        SET c.RFC = RFC, c.Nombre = COALESCE(Nombre, ''), c.Empresa = Empresa, c.Calle = Calle, c.NoExterior = NoExterior,
            c.NoInterior = NoInterior, c.Colonia = Colonia, c.Localidad = Localidad, c.Referencia = Referencia,
            c.Municipio = Municipio, c.Estado = Estado, c.Pais = Pais, c.CodigoPostal = CodigoPostal, c.Telefono = Telefono,
            c.Movil = Movil, c.`e-mail1` = email1, c.`e-mail2` = email2, c.`Limite de credito` = COALESCE(LimiteDeCredito, 0),
            c.`Lista de precios asignada` = ListaDePreciosAsignada, c.Activo = COALESCE(Activo, 1),
            c.`Puntos acumulados` = COALESCE(PuntosAcumulados, 0), c.Host = COALESCE(Host, 0),
            c.`Cliente invitado` = COALESCE(ClienteInvitado, 0), c.`Cliente host` = NULLIF(ClienteHost, 0),
            c.`Enviar factura por correo` = COALESCE(EnviarPDF, 0), c.`Enviar XML por correo` = COALESCE(EnviarXML, 0),
            c.`Facturar en modo prueba` = COALESCE(FacturarModoPrueba, 0), c.NumRegIdTrib = NumRegIdTrib,
            c.RfcEmisorCtaOrd = RfcEmisorCtaOrd, c.NomBancoOrdExt = NomBancoOrdExt, c.ClaveRegimenFiscal = ClaveRegimenFiscal,
            c.RegimenFiscal = RegimenFiscal, c.Usuario = Usuario, c.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE c.Cliente = Cliente;
        SELECT 'OK' AS Resultado;
    END IF;
END //
DELIMITER ;
