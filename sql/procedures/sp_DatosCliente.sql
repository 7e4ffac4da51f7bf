-- One customer with the names of its company, colonia, locality, municipality and state (evdeRia.clsMantClientes:
-- ConsultaDatosClientes and DSInformacionGeneralCliente, read by brireBex.ucClientes and ucConsultaInformacion).
-- Municipality and state names come from the postal catalogue (EMCL); the country is handed as its code. No row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosCliente(IN Cliente INT)
BEGIN
    SELECT c.*, emp.Descripcion AS NombreEmpresa, c.Colonia AS NombreColonia, c.Localidad AS NombreLocalidad,
           m.Nombre AS NombreMunicipio, e.Nombre AS NombreEstado, c.Pais AS NombrePais
    FROM AVI023CLI c
    LEFT JOIN AVI023EMP emp ON emp.Empresa = c.Empresa
    LEFT JOIN EMCL.Estados e ON e.Pais = c.Pais AND e.Estado = c.Estado
    LEFT JOIN EMCL.Municipios m ON m.Estado = c.Estado AND m.Municipio = c.Municipio
    WHERE c.Cliente = Cliente;
END //
DELIMITER ;
