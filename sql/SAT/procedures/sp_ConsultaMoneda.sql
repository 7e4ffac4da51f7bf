-- One SAT currency (c_Moneda) with its decimals (evdeRia.clsFacturacion.DSDatosParaTraslado, table Moneda: the currency of the first
-- line of the quotation that clsFactura's transfer voucher documents). No row when the key is not in the catalogue.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaMoneda(IN Moneda CHAR(3))
BEGIN
    SELECT m.Moneda, m.Descripcion, m.Decimales, m.PorcentajeVariacion FROM SATMoneda m WHERE m.Moneda = Moneda;
END //
DELIMITER ;
