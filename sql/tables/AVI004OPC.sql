-- Options of the program's menu that a group may be authorised for, as the tree of aviAutGruposYUsuarios
-- shows them (sp_AutorizacionesPorGrupo): Relationship is the depth (0 = root, never saved), and ordering by Opcion
-- puts every parent before its children. The rows are the groups and entries of Principal's menu, by their
-- texts; a part that joins the menu adds its entry here. Principal shows a user the entries its group is authorised for;
-- the group Administradores (1) starts with all of them.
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
    (113, 2, 'Clientes'), (114, 2, 'Productos'), (115, 2, 'Listas de precios'),
    (200, 1, 'Caja'), (201, 2, 'Abrir caja'), (202, 2, 'Cerrar caja'), (203, 2, 'Vales de caja'),
    (300, 1, 'Ventas'), (301, 2, 'Borrar información de ventas'), (302, 2, 'Cancelar tickets'), (303, 2, 'Revisión de ventas'),
    (304, 2, 'Consulta de precios'), (305, 2, 'Caja'), (306, 2, 'Cotizaciones'),
    (400, 1, 'Facturación'), (401, 2, 'Cancelar facturas'), (402, 2, 'Notas de crédito'), (403, 2, 'Reimprimir facturas'),
    (500, 1, 'Cuentas por cobrar'), (501, 2, 'Cuentas por cobrar'), (502, 2, 'Cobranza diaria'),
    (600, 1, 'Cuentas por pagar'), (601, 2, 'Pagos a proveedores'), (602, 2, 'Captura de compras'),
    (700, 1, 'Reportes'), (701, 2, 'Ventas diarias'), (702, 2, 'Corte de caja'), (703, 2, 'Compras'), (704, 2, 'Existencias'),
    (705, 2, 'Estadística de ventas'),
    (800, 1, 'Configuración'), (801, 2, 'Parámetros generales'), (802, 2, 'Almacenes'), (803, 2, 'Grupos y usuarios'),
    (804, 2, 'Página web');
INSERT INTO AVI004AUT (Grupo, Opcion, Autorizado) SELECT 1, Opcion, TRUE FROM AVI004OPC;
