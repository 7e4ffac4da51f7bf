-- SAT fiscal regimes (c_RegimenFiscal), with whether a natural person (PersonaFisica) or a company (PersonaMoral) may have it.
-- brireBex.ucClientes picks a customer's regime from it through clsBuscar's finder (dbo.SATRegimenFiscal, by Descripcion).
CREATE TABLE SATRegimenFiscal (
    RegimenFiscal  INT           NOT NULL,
    Descripcion    VARCHAR(200)  NOT NULL,
    PersonaFisica  BOOLEAN       NOT NULL DEFAULT 0,
    PersonaMoral   BOOLEAN       NOT NULL DEFAULT 0,
    PRIMARY KEY (RegimenFiscal)
);
INSERT INTO SATRegimenFiscal (RegimenFiscal, Descripcion, PersonaFisica, PersonaMoral) VALUES
    (601, 'General de Ley Personas Morales', 0, 1),
    (603, 'Personas Morales con Fines no Lucrativos', 0, 1),
    (605, 'Sueldos y Salarios e Ingresos Asimilados a Salarios', 1, 0),
    (606, 'Arrendamiento', 1, 0),
    (607, 'Régimen de Enajenación o Adquisición de Bienes', 1, 0),
    (608, 'Demás ingresos', 1, 0),
    (610, 'Residentes en el Extranjero sin Establecimiento Permanente en México', 1, 1),
    (611, 'Ingresos por Dividendos (socios y accionistas)', 1, 0),
    (612, 'Personas Físicas con Actividades Empresariales y Profesionales', 1, 0),
    (614, 'Ingresos por intereses', 1, 0),
    (615, 'Régimen de los ingresos por obtención de premios', 1, 0),
    (616, 'Sin obligaciones fiscales', 1, 0),
    (620, 'Sociedades Cooperativas de Producción que optan por diferir sus ingresos', 0, 1),
    (621, 'Incorporación Fiscal', 1, 0),
    (622, 'Actividades Agrícolas, Ganaderas, Silvícolas y Pesqueras', 0, 1),
    (623, 'Opcional para Grupos de Sociedades', 0, 1),
    (624, 'Coordinados', 0, 1),
    (625, 'Régimen de las Actividades Empresariales con ingresos a través de Plataformas Tecnológicas', 1, 0),
    (626, 'Régimen Simplificado de Confianza', 1, 1);
