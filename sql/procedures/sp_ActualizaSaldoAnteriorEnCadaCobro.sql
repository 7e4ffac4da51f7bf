-- Refreshes, after a payment, the balance the credit had before each of its instalments (evdeRia.clsMantCXC.
-- ActualizaSaldoAnteriorEnCadaCobro; syroLia.ucCXCDiaria): the credit's total less what was paid on the instalments before it; the
-- CFDI payment complement writes it as ImpSaldoAnt. Status row: Resultado 'OK' or 'NOK' with "Codigo de error"; Llave is the credit.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ActualizaSaldoAnteriorEnCadaCobro(IN Credito INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Credito AS Llave, Mensaje AS `Codigo de error`;
    END;
    UPDATE AVI044COB b
    JOIN AVI043CXC c ON c.Credito = b.Credito
    JOIN (SELECT a.NumeroDeAbono, COALESCE(SUM(p.`Importe de abono`), 0) AS Pagado
          FROM AVI044COB a LEFT JOIN AVI044COB p ON p.Credito = a.Credito AND p.NumeroDeAbono < a.NumeroDeAbono
          WHERE a.Credito = Credito GROUP BY a.NumeroDeAbono) s ON s.NumeroDeAbono = b.NumeroDeAbono
    SET b.`Saldo anterior` = c.`Total a cobrar` - s.Pagado
    WHERE b.Credito = Credito;
    SELECT 'OK' AS Resultado, Credito AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
