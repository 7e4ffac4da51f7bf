-- The sale a credit comes from and its stamped CFDI 3.3 invoice (DSDatosParaFacturar33PPD, table VentaOrigen), the document its
-- payment receipts pay: the invoice's UUID, series, folio (0 when the sale has no stamped invoice), currency, rate and SAT
-- c_MetodoPago. No row when the sale does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosVenta33PPD(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT v.Almacen, v.Caja, v.Operacion, v.Cliente, v.`Version de factura`, COALESCE(f.folio, 0) AS Folio, COALESCE(f.serie, '') AS Serie,
           COALESCE(f.Complemento_UUID, '') AS Complemento_UUID, COALESCE(NULLIF(f.Moneda, ''), 'MXN') AS Moneda,
           COALESCE(NULLIF(f.TipoCambio, ''), '1') AS TipoCambio, COALESCE(f.metodoDePago, '') AS metodoDePago, f.total AS Total
    FROM AVI028V01 v
    LEFT JOIN Comprobante33 f ON f.Almacen = v.Almacen AND f.Caja = v.Caja AND f.Operacion = v.Operacion AND f.Complemento_UUID > ''
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion
    ORDER BY f.Consecutivo DESC
    LIMIT 1;
END //
DELIMITER ;
