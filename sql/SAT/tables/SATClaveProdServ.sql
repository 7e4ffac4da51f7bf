-- SAT product and service keys (c_ClaveProdServ) with their classification: type (P products, S services),
-- division, group, class and subclass. A division row has Gpo '00', a group row Cla '00', a class row SbC '00'.
-- Browsed and searched by clsBuscarCodProdSAT's ucBuscarCodProdSAT through evdeRia.clsConsCatSAT. Sample rows of the public catalogue.
CREATE TABLE SATClaveProdServ (
    ClaveProdServ CHAR(8)       NOT NULL,
    Tipo          CHAR(1)       NOT NULL,
    `Div`         CHAR(2)       NOT NULL,
    Gpo           CHAR(2)       NOT NULL,
    Cla           CHAR(2)       NOT NULL,
    SbC           CHAR(2)       NOT NULL,
    Descripcion   VARCHAR(1000) NOT NULL,
    PRIMARY KEY (ClaveProdServ)
);
INSERT INTO SATClaveProdServ (ClaveProdServ, Tipo, `Div`, Gpo, Cla, SbC, Descripcion) VALUES
('01000000', 'P', '01', '00', '00', '00', 'No existe en el catálogo'),
('01010000', 'P', '01', '01', '00', '00', 'No existe en el catálogo'),
('01010100', 'P', '01', '01', '01', '00', 'No existe en el catálogo'),
('01010101', 'P', '01', '01', '01', '01', 'No existe en el catálogo'),
('43000000', 'P', '43', '00', '00', '00', 'Difusión de Tecnologías de Información y Telecomunicaciones'),
('43210000', 'P', '43', '21', '00', '00', 'Equipo informático y accesorios'),
('43211500', 'P', '43', '21', '15', '00', 'Computadores'),
('43211503', 'P', '43', '21', '15', '03', 'Computadores notebook'),
('43211507', 'P', '43', '21', '15', '07', 'Computadores de escritorio'),
('43211508', 'P', '43', '21', '15', '08', 'Computadores personales'),
('50000000', 'P', '50', '00', '00', '00', 'Alimentos, Bebidas y Tabaco'),
('50200000', 'P', '50', '20', '00', '00', 'Bebidas'),
('50202300', 'P', '50', '20', '23', '00', 'Bebidas no alcohólicas'),
('50202301', 'P', '50', '20', '23', '01', 'Agua'),
('50202306', 'P', '50', '20', '23', '06', 'Refrescos'),
('78000000', 'S', '78', '00', '00', '00', 'Servicios de Transporte, Almacenaje y Correo'),
('78100000', 'S', '78', '10', '00', '00', 'Transporte de correo y carga'),
('78102200', 'S', '78', '10', '22', '00', 'Servicios postales de paqueteo y courier'),
('78102203', 'S', '78', '10', '22', '03', 'Servicios de envío, recogida o entrega de correo'),
('84000000', 'S', '84', '00', '00', '00', 'Servicios Financieros y de Seguros'),
('84110000', 'S', '84', '11', '00', '00', 'Servicios de contabilidad y auditorias'),
('84111500', 'S', '84', '11', '15', '00', 'Servicios contables'),
('84111506', 'S', '84', '11', '15', '06', 'Servicios de facturación');
