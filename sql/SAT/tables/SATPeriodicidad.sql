-- SAT c_Periodicidad (global invoice), for clsCapturarPago.ucCapturaDePago's "Periodicidad" combo (sp_ConsultaDatosPeriodicidad).
CREATE TABLE SATPeriodicidad (
    Periodicidad  CHAR(2)      NOT NULL,
    Descripcion   VARCHAR(30)  NOT NULL,
    PRIMARY KEY (Periodicidad)
);
INSERT INTO SATPeriodicidad (Periodicidad, Descripcion) VALUES
    ('01', 'Diario'), ('02', 'Semanal'), ('03', 'Quincenal'), ('04', 'Mensual'), ('05', 'Bimestral');
