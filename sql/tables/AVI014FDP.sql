-- Forms of payment (formas de pago): the SAT c_FormaPago catalogue, keyed by its number, with the description the
-- payment screens show (clsCapturarPagoCXP's rule tests "EFECTIVO") and the SAT columns that clsProcGenerales.LlenarComboFormaDePago
-- reads (sp_DatosFormasDePagoPorDescripcion). Bancarizado: 1 yes, 0 no.
CREATE TABLE AVI014FDP (
    FormaDePago         INT           NOT NULL,
    Descripcion         VARCHAR(60)   NOT NULL,
    Bancarizado         INT           NOT NULL DEFAULT 0,
    NumeroDeOperacion   VARCHAR(10)   NULL,
    REMCtaOrd           VARCHAR(10)   NULL,
    CtaOrd              VARCHAR(10)   NULL,
    PatCtaOrd           VARCHAR(100)  NULL,
    REMCtaBen           VARCHAR(10)   NULL,
    CtaBen              VARCHAR(10)   NULL,
    PatCtaBen           VARCHAR(100)  NULL,
    TipoCadenaPago      VARCHAR(10)   NULL,
    NomBcoEmiCtaOrdExt  VARCHAR(10)   NULL,
    Terminacion         VARCHAR(10)   NULL,
    PRIMARY KEY (FormaDePago)
);
INSERT INTO AVI014FDP (FormaDePago, Descripcion, Bancarizado, NumeroDeOperacion, REMCtaOrd, CtaOrd, PatCtaOrd,
                       REMCtaBen, CtaBen, PatCtaBen, TipoCadenaPago, NomBcoEmiCtaOrdExt, Terminacion) VALUES
    (1,  'EFECTIVO', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (2,  'CHEQUE NOMINATIVO', 1, 'Opcional', 'Opcional', 'Opcional', '[0-9]{11}|[0-9]{18}', 'Opcional', 'Opcional', '[0-9]{10,11}|[0-9]{15,16}|[0-9]{18}|[A-Z0-9_]{10,50}', 'No', 'Opcional', 'No'),
    (3,  'TRANSFERENCIA ELECTRONICA DE FONDOS', 1, 'Opcional', 'Opcional', 'Opcional', '[0-9]{10}|[0-9]{16}|[0-9]{18}', 'Opcional', 'Opcional', '[0-9]{10}|[0-9]{18}', 'Opcional', 'Opcional', 'No'),
    (4,  'TARJETA DE CREDITO', 1, 'Opcional', 'Opcional', 'Opcional', '[0-9]{16}', 'Opcional', 'Opcional', '[0-9]{10,11}|[0-9]{15,16}|[0-9]{18}|[A-Z0-9_]{10,50}', 'No', 'Opcional', 'Si'),
    (5,  'MONEDERO ELECTRONICO', 1, 'Opcional', 'Opcional', 'Opcional', '[0-9]{10,11}|[0-9]{15,16}|[0-9]{18}|[A-Z0-9_]{10,50}', 'Opcional', 'Opcional', '[0-9]{10,11}|[0-9]{15,16}|[0-9]{18}|[A-Z0-9_]{10,50}', 'No', 'No', 'No'),
    (6,  'DINERO ELECTRONICO', 1, 'Opcional', 'Opcional', 'Opcional', '[0-9]{10}', 'Opcional', 'Opcional', '[0-9]{10,11}|[0-9]{15,16}|[0-9]{18}|[A-Z0-9_]{10,50}', 'No', 'No', 'No'),
    (8,  'VALES DE DESPENSA', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (12, 'DACION EN PAGO', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (13, 'PAGO POR SUBROGACION', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (14, 'PAGO POR CONSIGNACION', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (15, 'CONDONACION', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (17, 'COMPENSACION', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (23, 'NOVACION', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (24, 'CONFUSION', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (25, 'REMISION DE DEUDA', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (26, 'PRESCRIPCION O CADUCIDAD', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (27, 'A SATISFACCION DEL ACREEDOR', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (28, 'TARJETA DE DEBITO', 1, 'Opcional', 'Opcional', 'Opcional', '[0-9]{16}', 'Opcional', 'Opcional', '[0-9]{10,11}|[0-9]{15,16}|[0-9]{18}|[A-Z0-9_]{10,50}', 'No', 'Opcional', 'Si'),
    (29, 'TARJETA DE SERVICIOS', 1, 'Opcional', 'Opcional', 'Opcional', '[0-9]{15,16}', 'Opcional', 'Opcional', '[0-9]{10,11}|[0-9]{15,16}|[0-9]{18}|[A-Z0-9_]{10,50}', 'No', 'Opcional', 'Si'),
    (30, 'APLICACION DE ANTICIPOS', 0, 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (31, 'INTERMEDIARIO PAGOS', 0, 'Opcional', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No', 'No'),
    (99, 'POR DEFINIR', 0, 'Opcional', 'Opcional', 'Opcional', 'Opcional', 'Opcional', 'Opcional', 'Opcional', 'Opcional', 'Opcional', 'No');
