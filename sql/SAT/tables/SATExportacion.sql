-- SAT c_Exportacion (CFDI 4.0), for clsCapturarPago.ucCapturaDePago's "Exportación" combo (sp_ConsultaDatosExportacion).
CREATE TABLE SATExportacion (
    Exportacion  CHAR(2)       NOT NULL,
    Descripcion  VARCHAR(100)  NOT NULL,
    PRIMARY KEY (Exportacion)
);
INSERT INTO SATExportacion (Exportacion, Descripcion) VALUES
    ('01', 'No aplica'),
    ('02', 'Definitiva con clave A1'),
    ('03', 'Temporal'),
    ('04', 'Definitiva con clave distinta a A1 o cuando no existe enajenación en términos del CFF');
