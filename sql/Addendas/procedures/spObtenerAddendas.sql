-- Every addenda (evdeRia.clsConsAddendaRenmeno.DSListaDeAddendas and clsMantClientes.DSInformacionGeneralCliente, table "Addendas").
DELIMITER //
CREATE OR REPLACE PROCEDURE spObtenerAddendas()
BEGIN
    SELECT a.Addenda, a.Descripcion
    FROM Addendas a
    ORDER BY a.Addenda;
END //
DELIMITER ;
