-- SAT reasons for cancelling a CFDI (c_MotivoCancelacion); sp_ConsultaMotivosDeCancelacion feeds aviCancelarFactura's frmMotivo.
CREATE TABLE SATMotivoCancelacion (
    MotivoCancelacion  VARCHAR(2)    NOT NULL,
    Descripcion        VARCHAR(200)  NOT NULL,
    PRIMARY KEY (MotivoCancelacion)
);
INSERT INTO SATMotivoCancelacion (MotivoCancelacion, Descripcion) VALUES
    ('01', 'Comprobante emitido con errores con relación'),
    ('02', 'Comprobante emitido con errores sin relación'),
    ('03', 'No se llevó a cabo la operación'),
    ('04', 'Operación nominativa relacionada en una factura global');
