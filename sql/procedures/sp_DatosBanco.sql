-- One bank by its number (evdeRia.clsMantBancos.ConsultaDatosBanco); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosBanco(IN Banco VARCHAR(3))
BEGIN
    SELECT b.*
    FROM AVI012BAN b
    WHERE b.Banco = Banco;
END //
DELIMITER ;
