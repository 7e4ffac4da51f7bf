-- Outside programs the shop may add (a personalised invoice printer "ExeDeFacturacion", quotations, ...): name of the exe and
-- where it is (evdeRia.clsMantExecutables.DatosExecutables, sp_DatosExecutables; brireBex.ucClientes reprints through it).
CREATE TABLE AVI000EXE (
    Executable       VARCHAR(30)   NOT NULL,
    `Nombre del exe` VARCHAR(254)  NULL,
    Ruta             VARCHAR(254)  NULL,
    `Ruta alterna 1` VARCHAR(254)  NULL,
    PRIMARY KEY (Executable)
);
-- The quotation printing module that clsVentas.ucCotizador runs beside the program (stubs/AviRptCotizaciones).
INSERT INTO AVI000EXE (Executable, `Nombre del exe`, Ruta, `Ruta alterna 1`) VALUES
    ('ExeDeCotizaciones', 'AviRptCotizaciones.exe', NULL, NULL);
