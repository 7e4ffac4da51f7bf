-- Where an outside program of the shop is, by its key ("ExeDeFacturacion", ...) (evdeRia.clsMantExecutables.DatosExecutables).
-- No row when the shop has none.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosExecutables(IN Executable VARCHAR(30))
BEGIN
    SELECT x.Executable, x.`Nombre del exe`, x.Ruta, x.`Ruta alterna 1`
    FROM AVI000EXE x
    WHERE x.Executable = Executable;
END //
DELIMITER ;
