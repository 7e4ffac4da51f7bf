-- Types of payment chain (SAT c_TipoCadenaPago) for banked documents (clsCapturarPago.ucCapturaDePago, sp_TipoCadenaPagoPorNombre).
CREATE TABLE AVI014TCP (
    TipoCadena   CHAR(2)      NOT NULL,
    Descripcion  VARCHAR(60)  NOT NULL,
    PRIMARY KEY (TipoCadena)
);
INSERT INTO AVI014TCP (TipoCadena, Descripcion) VALUES ('01', 'SPEI');
