-- A VIEW, not a procedure (kept here because create.sh loads procedures/ after tables/): each sale line (AVI028V02) with
-- its header (AVI028V01); the sale's `Venta cancelada` shows as `Operacion cancelada`. aviEstadisticaVtasPorFecha
-- ucEstadisticaVtasPorFecha selects from it with its own SQL text (count of a product's lines by month of Fecha, of one
-- warehouse, between two dates, where [Operacion cancelada] = 0).
CREATE OR REPLACE VIEW sp_VentasYVentasDetalle_V AS
SELECT v.Almacen, v.Caja, v.Operacion, v.`Venta cancelada` AS `Operacion cancelada`, d.Secuencia, d.Fecha, d.Producto, d.Cantidad
FROM AVI028V01 v
JOIN AVI028V02 d ON d.Almacen = v.Almacen AND d.Caja = v.Caja AND d.Operacion = v.Operacion;
