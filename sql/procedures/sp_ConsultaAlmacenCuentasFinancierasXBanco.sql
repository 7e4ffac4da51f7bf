-- A store's bank accounts at one bank (evdeRia.clsMantAlmacenes.ConsultaCuentasFinancierasXBanco; clsCapturarPago.ucCapturaDePago's
-- receiving account combo reads Banco and Cuenta).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaAlmacenCuentasFinancierasXBanco(IN Almacen INT, IN Banco VARCHAR(3))
BEGIN
    SELECT c.Banco, c.Cuenta
    FROM AVI002CFI c
    WHERE c.Almacen = Almacen AND c.Banco = TRIM(Banco)
    ORDER BY c.Cuenta;
END //
DELIMITER ;
