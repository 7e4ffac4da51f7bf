-- The SAT reasons for cancelling a CFDI, by key: evdeRia.clsConsCatSAT.DSConsultaMotivosDeCancelacion (table "MdC" of aviCancelarFactura's
-- frmMotivo, keys MotivoCancelacion).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaMotivosDeCancelacion()
BEGIN
    SELECT m.MotivoCancelacion, CONCAT(m.MotivoCancelacion, ' - ', m.Descripcion) AS Descripcion
    FROM SATMotivoCancelacion m ORDER BY m.MotivoCancelacion;
END //
DELIMITER ;
