-- Rewrites a store's name, address, phones, web, e-mail, active and issuer-only flags, start date, user and date (evdeRia.clsMantAlmacenes.RegrabarAlmacenParte1, norraNix.ucAlmacen).
-- Status row: Resultado 'OK', or 'NOK' when the store does not exist. FechaDeActualizacion is a date that SqlClient
-- writes as text in the program's culture (es-MX: dd/MM/yyyy).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarAlmacenParte1(IN Almacen INT, IN Logotipo LONGBLOB, IN Extension VARCHAR(4),
    IN RFC VARCHAR(13), IN Nombre VARCHAR(254), IN Calle VARCHAR(254), IN NoExterior VARCHAR(10),
    IN NoInterior VARCHAR(10), IN Colonia VARCHAR(254), IN Localidad VARCHAR(254), IN Referencia VARCHAR(254),
    IN Municipio VARCHAR(60), IN Estado VARCHAR(40), IN Pais VARCHAR(40), IN CodigoPostal VARCHAR(5),
    IN ClaveLada VARCHAR(5), IN TelefonoUno VARCHAR(15), IN TelefonoDos VARCHAR(15), IN Fax VARCHAR(15),
    IN Prefijo VARCHAR(5), IN MostrarACO BOOLEAN, IN Observaciones VARCHAR(100), IN Responsable VARCHAR(60),
    IN PaginaWeb VARCHAR(150), IN eMail1 VARCHAR(150), IN eMail2 VARCHAR(150), IN Activo BOOLEAN,
    IN SoloExpide BOOLEAN, IN FechaDeInicio VARCHAR(10), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    IF NOT EXISTS (SELECT 1 FROM AVI002ALM x WHERE x.Almacen = Almacen) THEN
        SELECT 'NOK' AS Resultado;
    ELSE
        UPDATE AVI002ALM a
        SET a.Logotipo = Logotipo, a.Extension = Extension, a.RFC = RFC, a.Nombre = Nombre, a.Calle = Calle,
            a.NoExterior = NoExterior, a.NoInterior = NoInterior, a.Colonia = Colonia, a.Localidad = Localidad,
            a.Referencia = Referencia, a.Municipio = Municipio, a.Estado = Estado, a.Pais = Pais,
            a.`Codigo Postal` = CodigoPostal, a.`Clave lada` = ClaveLada, a.`Telefono uno` = TelefonoUno,
            a.`Telefono dos` = TelefonoDos, a.Fax = Fax, a.Prefijo = Prefijo, a.`Mostrar ACO` = MostrarACO,
            a.Observaciones = Observaciones, a.Responsable = Responsable, a.`Pagina web` = PaginaWeb,
            a.`e-mail1` = eMail1, a.`e-mail2` = eMail2, a.Activo = Activo, a.Expedidor = SoloExpide,
            a.`Fecha de inicio` = FechaDeInicio, a.Usuario = Usuario,
            a.`Fecha de actualizacion` = STR_TO_DATE(FechaDeActualizacion, '%d/%m/%Y')
        WHERE a.Almacen = Almacen;
        SELECT 'OK' AS Resultado;
    END IF;
END //
DELIMITER ;
