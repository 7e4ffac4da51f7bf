-- The documents (cheques, cards, transfers) handed in for all payments of one sale, by payment Consecutivo and
-- Secuencia (evdeRia.clsMantPagos.DatosDocumentosDeVenta; garneLix.ucPagos filters them by Consecutivo).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosDocumentosDeVenta(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT d.Almacen, d.Caja, d.Operacion, d.Consecutivo, d.Secuencia, d.FormaDePago, d.Institucion,
           d.Documento, d.Valor, d.NumeroDeInstitucion
    FROM AVI025DOC d
    WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion
    ORDER BY d.Consecutivo, d.Secuencia;
END //
DELIMITER ;
