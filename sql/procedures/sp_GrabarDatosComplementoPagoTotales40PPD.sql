-- The totals of the payment complement 2.0 of a CFDI 4.0 receipt of a credit instalment (evdeRia.clsMantCFDI40PPD.
-- GrabarDatosComplementoPagoTotales40PPD, clsFactura.clsFactura40PPD). Status row as sp_GrabarDatosComprobante40PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosComplementoPagoTotales40PPD(IN Credito INT, IN NumeroDeAbono INT, IN TotalRetencionesIVA DOUBLE,
    IN TotalRetencionesISR DOUBLE, IN TotalRetencionesIEPS DOUBLE, IN TotalTrasladosBaseIVA16 DOUBLE, IN TotalTrasladosImpuestoIVA16 DOUBLE,
    IN TotalTrasladosBaseIVA8 DOUBLE, IN TotalTrasladosImpuestoIVA8 DOUBLE, IN TotalTrasladosBaseIVA0 DOUBLE, IN TotalTrasladosImpuestoIVA0 DOUBLE,
    IN TotalTrasladosBaseIVAExento DOUBLE, IN MontoTotalPagos DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante40PPD c
    SET c.TotalRetencionesIVA = TotalRetencionesIVA, c.TotalRetencionesISR = TotalRetencionesISR, c.TotalRetencionesIEPS = TotalRetencionesIEPS,
        c.TotalTrasladosBaseIVA16 = TotalTrasladosBaseIVA16, c.TotalTrasladosImpuestoIVA16 = TotalTrasladosImpuestoIVA16,
        c.TotalTrasladosBaseIVA8 = TotalTrasladosBaseIVA8, c.TotalTrasladosImpuestoIVA8 = TotalTrasladosImpuestoIVA8,
        c.TotalTrasladosBaseIVA0 = TotalTrasladosBaseIVA0, c.TotalTrasladosImpuestoIVA0 = TotalTrasladosImpuestoIVA0,
        c.TotalTrasladosBaseIVAExento = TotalTrasladosBaseIVAExento, c.MontoTotalPagos = MontoTotalPagos
    WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
