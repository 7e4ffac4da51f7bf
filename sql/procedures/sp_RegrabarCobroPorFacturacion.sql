-- Writes on an instalment the series and folio of the payment receipt stamped for it (evdeRia.clsMantCXC.RegrabarAbonoFacturado,
-- clsFactura 33PPD / 40PPD); with them syroLia's ucCXCDiaria counts an instalment of an invoiced credit as paid. Status row:
-- Resultado 'OK', or 'NOK' when the instalment does not exist; Llave is the instalment number.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarCobroPorFacturacion(IN Credito INT, IN NumeroDeAbono INT, IN LetraDeFactura CHAR(25), IN Factura INT)
BEGIN
    UPDATE AVI044COB b SET b.`Letra de factura` = TRIM(LetraDeFactura), b.Factura = Factura
    WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
    SELECT IF(EXISTS (SELECT 1 FROM AVI044COB x WHERE x.Credito = Credito AND x.NumeroDeAbono = NumeroDeAbono), 'OK', 'NOK') AS Resultado,
           NumeroDeAbono AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
