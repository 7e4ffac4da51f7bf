-- The documents (cards, cheques, transfers) handed in a payment of a sale, largest first: SAT c_FormaPago, the institution
-- that names it and the amount (evdeRia.clsFacturacion.DSDatosParaFacturar, table DocumentosPago of clsFactura).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosDocumentosDePago(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT d.Secuencia, d.FormaDePago, d.Institucion AS DescripcionFDP, d.Documento, d.Valor
    FROM AVI025DOC d
    WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND d.Consecutivo = Consecutivo
    ORDER BY d.Valor DESC, d.Secuencia;
END //
DELIMITER ;
