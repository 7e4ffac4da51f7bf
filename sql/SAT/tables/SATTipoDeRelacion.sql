-- SAT types of relation between CFDI (c_TipoRelacion), with whether the registers offer it (VisibleEnCajas).
-- sp_ConsultaTiposDeRelacionVisibleEnCajas feeds valvoTra's ucSeleccionDeImpresion (syroLia.ucCXCDiaria's payment invoice).
CREATE TABLE SATTipoDeRelacion (
    TipoDeRelacion  VARCHAR(2)    NOT NULL,
    Descripcion     VARCHAR(200)  NOT NULL,
    VisibleEnCajas  BOOLEAN       NOT NULL DEFAULT 1,
    PRIMARY KEY (TipoDeRelacion)
);
INSERT INTO SATTipoDeRelacion (TipoDeRelacion, Descripcion, VisibleEnCajas) VALUES
    ('01', 'Nota de crédito de los documentos relacionados', 1),
    ('02', 'Nota de débito de los documentos relacionados', 1),
    ('03', 'Devolución de mercancía sobre facturas o traslados previos', 1),
    ('04', 'Sustitución de los CFDI previos', 1),
    ('05', 'Traslados de mercancías facturados previamente', 0),
    ('06', 'Factura generada por los traslados previos', 0),
    ('07', 'CFDI por aplicación de anticipo', 1);
