-- The foreign currency handed for the instalment, table MonedasDePago of DSDatosParaFacturar33PPD (the CFDI 3.3 payment receipt of an
-- instalment): the rows that sp_DatosMonedaExtranjeraDePago40PPD gives the 4.0 receipt, which do not depend on the CFDI version.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosMonedaExtranjeraDePago33PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    CALL sp_DatosMonedaExtranjeraDePago40PPD(Credito, NumeroDeAbono);
END //
DELIMITER ;
