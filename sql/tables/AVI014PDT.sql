-- Periods of time for credit instalments, with their length in days (clsCapturarPago.ucCapturaDePago's "Pagar cada:",
-- sp_PeriodosDeTiempoPorNombre).
CREATE TABLE AVI014PDT (
    Periodo                INT          NOT NULL,
    Descripcion            VARCHAR(30)  NOT NULL,
    `Equivalencia en dias` INT          NOT NULL,
    PRIMARY KEY (Periodo)
);
INSERT INTO AVI014PDT (Periodo, Descripcion, `Equivalencia en dias`) VALUES
    (1, 'DIA(S)', 1), (2, 'SEMANA(S)', 7), (3, 'QUINCENA(S)', 15), (4, 'MES(ES)', 30);
