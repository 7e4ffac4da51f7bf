-- Methods of payment (SAT c_MetodoPago): PUE one payment, PPD instalments or deferred; Predeterminado marks the one the
-- payment screen (clsCapturarPago.ucCapturaDePago) starts with (sp_DatosMetodosDePagoPorDescripcion).
CREATE TABLE AVI014MDP (
    MetodoDePago    CHAR(3)      NOT NULL,
    Descripcion     VARCHAR(60)  NOT NULL,
    Predeterminado  BOOLEAN      NOT NULL DEFAULT 0,
    PRIMARY KEY (MetodoDePago)
);
INSERT INTO AVI014MDP (MetodoDePago, Descripcion, Predeterminado) VALUES
    ('PPD', 'PAGO EN PARCIALIDADES O DIFERIDO', 0),
    ('PUE', 'PAGO EN UNA SOLA EXHIBICION', 1);
