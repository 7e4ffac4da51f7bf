-- The documents handed for the instalment, table DocumentosPago of DSDatosParaFacturar33PPD (the CFDI 3.3 payment receipt of an
-- instalment): the rows that sp_DatosDocumentosDePago40PPD gives the 4.0 receipt, which do not depend on the CFDI version.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosDocumentosDePago33PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    CALL sp_DatosDocumentosDePago40PPD(Credito, NumeroDeAbono);
END //
DELIMITER ;
