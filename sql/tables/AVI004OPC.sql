-- Options of the program's menu that a group may be authorised for, as the tree of 004_aviAutGruposYUsuarios
-- shows them (sp_AutorizacionesPorGrupo): Relationship is the depth (0 = root, never saved), and ordering by Opcion
-- puts every parent before its children. The rows are the groups and entries of 063_Principal's menu; a part that
-- joins the menu adds its entry here.
CREATE TABLE AVI004OPC (
    Opcion                   INT           NOT NULL,
    Relationship             INT           NOT NULL,
    Text                     VARCHAR(100)  NOT NULL,
    PRIMARY KEY (Opcion)
);
INSERT INTO AVI004OPC (Opcion, Relationship, Text) VALUES
    (1, 0, 'Punto de venta y facturación'),
    (100, 1, 'Catálogos'), (101, 2, 'Tallas'), (102, 2, 'Colores'), (103, 2, 'Leyendas'), (104, 2, 'Bancos'),
    (105, 2, 'Tipos de moneda'), (106, 2, 'Departamentos'), (107, 2, 'Familias'), (108, 2, 'Impuestos'),
    (109, 2, 'Presentaciones'), (110, 2, 'Cajas'), (111, 2, 'Tipos de documento'), (112, 2, 'Porcentajes de listas de precios'),
    (200, 1, 'Caja'), (201, 2, 'Abrir caja'), (202, 2, 'Cerrar caja'),
    (300, 1, 'Ventas'), (301, 2, 'Borrar información de ventas'),
    (400, 1, 'Facturación'), (500, 1, 'Cuentas por cobrar'), (600, 1, 'Cuentas por pagar'), (700, 1, 'Reportes'),
    (800, 1, 'Configuración'), (801, 2, 'Parámetros generales'), (802, 2, 'Almacenes'), (803, 2, 'Grupos y usuarios');
