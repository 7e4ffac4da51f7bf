-- The payment receipts (CFDI 4.0 or 3.3 with payment complement) stamped for the instalments of a credit: the instalment, the
-- receipt's UUID and its payment number (evdeRia.clsMantCXC.ConsultaComplementoDePagoXCredito; aviReimprimirFactura lists
-- them beside sp_ConsultaPagosXCredito to reprint them). No row for an instalment without a receipt.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaComplementoPagosXCredito(IN Credito INT)
BEGIN
    SELECT p.NumeroDeAbono, p.Complemento_UUID, p.NumeroDePago
    FROM (SELECT c.Credito, c.NumeroDeAbono, c.Complemento_UUID, c.NumeroDePago FROM Comprobante40PPD c
          UNION ALL SELECT c.Credito, c.NumeroDeAbono, c.Complemento_UUID, c.NumeroDePago FROM Comprobante33PPD c) p
    WHERE p.Credito = Credito AND p.Complemento_UUID > ''
    ORDER BY p.NumeroDeAbono;
END //
DELIMITER ;
