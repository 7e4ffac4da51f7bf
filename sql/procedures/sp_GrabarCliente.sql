-- Adds a customer with the next free number (evdeRia.clsMantClientes.GrabarCliente, brireBex.ucClientes); answers
-- Resultado 'OK' and the number in Cliente. No host customer (0) is kept as none.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarCliente(IN RFC VARCHAR(15), IN Nombre VARCHAR(254), IN RegimenDeCapital VARCHAR(30),
    IN Empresa INT, IN Calle VARCHAR(254), IN NoExterior VARCHAR(10), IN NoInterior VARCHAR(10), IN Colonia VARCHAR(254),
    IN Localidad VARCHAR(254), IN Referencia VARCHAR(254), IN Municipio VARCHAR(60), IN Estado VARCHAR(40), IN Pais VARCHAR(60),
    IN CodigoPostal VARCHAR(5), IN Telefono VARCHAR(15), IN Movil VARCHAR(15), IN email1 VARCHAR(150), IN email2 VARCHAR(150),
    IN LimiteDeCredito DOUBLE, IN ListaDePreciosAsignada INT, IN Activo BOOLEAN, IN PuntosAcumulados DOUBLE, IN Host BOOLEAN,
    IN ClienteInvitado BOOLEAN, IN ClienteHost INT, IN EnviarPDF BOOLEAN, IN EnviarXML BOOLEAN, IN FacturarModoPrueba INT,
    IN NumRegIdTrib VARCHAR(40), IN RfcEmisorCtaOrd VARCHAR(13), IN NomBancoOrdExt VARCHAR(300), IN ClaveRegimenFiscal INT,
    IN RegimenFiscal VARCHAR(1000), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Nuevo INT;
    SELECT COALESCE(MAX(c.Cliente), 0) + 1 INTO Nuevo FROM AVI023CLI c;
    INSERT INTO AVI023CLI (Cliente, RFC, Nombre, RegimenDeCapital, Empresa, Calle, NoExterior, NoInterior, Colonia, Localidad,
        Referencia, Municipio, Estado, Pais, CodigoPostal, Telefono, Movil, `e-mail1`, `e-mail2`, `Limite de credito`,
        `Lista de precios asignada`, Activo, `Puntos acumulados`, Host, `Cliente invitado`, `Cliente host`,
        `Enviar factura por correo`, `Enviar XML por correo`, `Facturar en modo prueba`, NumRegIdTrib, RfcEmisorCtaOrd,
        NomBancoOrdExt, ClaveRegimenFiscal, RegimenFiscal, Usuario, `Fecha de actualizacion`)
    VALUES (Nuevo, RFC, COALESCE(Nombre, ''), RegimenDeCapital, Empresa, Calle, NoExterior, NoInterior, Colonia, Localidad,
        Referencia, Municipio, Estado, Pais, CodigoPostal, Telefono, Movil, email1, email2, COALESCE(LimiteDeCredito, 0),
        ListaDePreciosAsignada, COALESCE(Activo, 1), COALESCE(PuntosAcumulados, 0), COALESCE(Host, 0), COALESCE(ClienteInvitado, 0),
        NULLIF(ClienteHost, 0), COALESCE(EnviarPDF, 0), COALESCE(EnviarXML, 0), COALESCE(FacturarModoPrueba, 0), NumRegIdTrib,
        RfcEmisorCtaOrd, NomBancoOrdExt, ClaveRegimenFiscal, RegimenFiscal, Usuario, FechaDeActualizacion);
    SELECT 'OK' AS Resultado, Nuevo AS Cliente;
END //
DELIMITER ;
