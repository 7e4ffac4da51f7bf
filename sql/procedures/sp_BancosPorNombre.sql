-- Banks by name, for the bank combos (evdeRia.clsConsBancos.ConsultaBancosPorNombre, brireBex.frmAgregarCuentasFinancieras).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BancosPorNombre()
BEGIN
    SELECT b.Banco, b.Descripcion
    FROM AVI012BAN b
    ORDER BY b.Descripcion;
END //
DELIMITER ;
