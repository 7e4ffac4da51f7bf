-- Puts the serial numbers sold in a sale's lines (AVI028V02 "Numero de serie", AVI010SER) in the state Estado:
-- 'C' the sale was cancelled (the piece is back, not sold), 'V' sold; Estatus is their Cancelado flag
-- (evdeRia.clsMantNumDeSerie.ActualizaEstadoDeNumeroDeSerie, from aviCancTickets: 'C'/1 on cancel, 'V'/0 on restore).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ActualizaEstadoDeNumeroDeSerie(IN Almacen INT, IN Caja INT, IN Operacion BIGINT,
                                                              IN Estado CHAR(1), IN Estatus BOOLEAN)
BEGIN
    UPDATE AVI010SER s
    JOIN AVI028V02 d ON d.Producto = s.Producto AND d.`Numero de serie` = s.Serie
    SET s.Vendido = (Estado = 'V'), s.Cancelado = Estatus
    WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion;
END //
DELIMITER ;
