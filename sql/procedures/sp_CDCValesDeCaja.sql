-- Closing report (aviRptCorteDeCaja DSCorteDeCaja, table "VDC"): the active cash vouchers (AVI003VDC) the register paid
-- out on the day (Fecha 'yyyy-MM-dd') between HoraDesde and HoraHasta, by folio.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CDCValesDeCaja(IN Almacen INT, IN Caja INT, IN Fecha VARCHAR(10),
                                              IN HoraDesde VARCHAR(8), IN HoraHasta VARCHAR(8))
BEGIN
    SELECT d.`Vale de caja` AS Folio, d.Hora, d.`Nombre del cliente` AS Cliente, d.Concepto, d.Valor
    FROM AVI003VDC d
    WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Activo
      AND REPLACE(d.Fecha, '/', '-') = REPLACE(Fecha, '/', '-')
      AND d.Hora BETWEEN COALESCE(HoraDesde, '00:00:00') AND COALESCE(HoraHasta, '23:59:59')
    ORDER BY d.`Vale de caja`;
END //
DELIMITER ;
