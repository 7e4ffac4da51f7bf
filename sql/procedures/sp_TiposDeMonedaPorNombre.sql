-- Currencies by name under their SAT code (Clave), with the buying rate (evdeRia.clsConsTpoDeMoneda.ConsultaTiposDeMonedaPorNombre;
-- 019 ucCapturaDePago's currency combos, which look for "MXN" and read ValorDeCompra). Currencies without a code are left out.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TiposDeMonedaPorNombre()
BEGIN
    SELECT m.Clave AS Moneda, m.Descripcion, m.`Valor de cambio compra` AS ValorDeCompra
    FROM AVI011MON m
    WHERE m.Clave IS NOT NULL AND m.Clave <> ''
    ORDER BY m.Descripcion;
END //
DELIMITER ;
