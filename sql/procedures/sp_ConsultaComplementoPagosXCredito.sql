-- The payment receipts (CFDI with payment complement) stamped for the instalments of a credit: the instalment, the receipt's UUID
-- and its payment number (evdeRia.clsMantCXC.ConsultaComplementoDePagoXCredito; 055_aviReimprimirFactura lists them beside
-- sp_ConsultaPagosXCredito to reprint them). No row for an instalment without a receipt.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaComplementoPagosXCredito(IN Credito INT)
BEGIN
    SELECT p.NumeroDeAbono, p.Complemento_UUID, p.NumeroDePago
    FROM Comprobante40PPD p
    WHERE p.Credito = Credito AND p.Complemento_UUID > ''
    ORDER BY p.NumeroDeAbono;
END //
DELIMITER ;
