-- The CFDIs the receipt relates to, table UUIDRelacionados of DSDatosParaFacturar33PPD (the CFDI 3.3 payment receipt of an
-- instalment): the rows that sp_DatosUUIDRelacionados40PPD gives the 4.0 receipt, which do not depend on the CFDI version.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosUUIDRelacionados33PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    CALL sp_DatosUUIDRelacionados40PPD(Credito, NumeroDeAbono);
END //
DELIMITER ;
