-- Saved reports, the OLAP cube and the dashboard that Zalrevik's options run by name (006's CLS_MenuOption): GAX, GAY,
-- GBG, GBH, GJ, GJA, GJC, GJD, GJE, GJF through PerformReport (no parameters); GJG the cube ResumenAnualClientSupplier_Zalrevik;
-- GJH the dashboard eDash_EmpresaVsSATAnual, whose report takes the option's values in order: @Anio (the year chosen),
-- @Tipos (the origins the user may see, separated by commas; the user's initials that come third are not used).
-- The queries read the program's books in this database: gMaestra (imported vouchers, table dbENC9) and gComprobante
-- (the vouchers with their concepts, dbENC19 / dbDET19, IdgMaestra = gMaestra's NUM_DOC). The table verification (option
-- GAA) creates them after the eight default books of 20_corefoundation.sql, in that order, so they run only after GAA.
-- Origen: 'Clientes' (issued: sales), 'Proveedores' (received: purchases), 'Recibos de Nómina' (payroll receipts).
-- Sales and purchases count the income vouchers (type 'ingreso'; the XML import of ImportCore stores its letter 'I').
-- A cancellation is kept in gMaestra (Cancelado): cancelled vouchers are left out, the concepts' too (through IdgMaestra).
-- Income against expense: sales against purchases and payroll. 80-20: rows by amount, with their share, the running
-- share and Grupo '80' for those that make up the first 80 %.

USE ZalrevikSys;
INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('Zalrevik_RecibosDuplicados', 'Recibos de nómina duplicados',
'SELECT RFCReceptor, MAX(RazonSocialReceptor) AS RazonSocialReceptor, FechaPago, TipoNomina, Total, COUNT(*) AS Recibos, MIN(uuid) AS PrimerUUID, MAX(uuid) AS UltimoUUID FROM dbENC9 WHERE NUM_DOC > 0 AND ISNULL(Cancelado, 0) = 0 AND Origen = ''Recibos de Nómina'' GROUP BY RFCReceptor, FechaPago, TipoNomina, Total HAVING COUNT(*) > 1 ORDER BY RFCReceptor, FechaPago', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('Zalrevik_NomiExcel', 'Recibos de nómina',
'SELECT CAST(Anio AS int) AS Anio, Mes, uuid, Serie, Folio, RFCEmisor, RazonSocialEmisor, RFCReceptor, RazonSocialReceptor, ClaveNomina, TipoNomina, PeriodicidadPago, FechaPago, Subtotal, Descuento, Total, EstatusSAT FROM dbENC9 WHERE NUM_DOC > 0 AND ISNULL(Cancelado, 0) = 0 AND Origen = ''Recibos de Nómina'' ORDER BY FechaPago, RFCReceptor', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetVentasAnual_Zalrevik', 'Ventas anuales por mes',
'SELECT CAST(Anio AS int) AS Anio, MONTH(FechaFacturacion) AS Mes, COUNT(*) AS Comprobantes, SUM(Subtotal) AS Subtotal, SUM(Descuento) AS Descuento, SUM(Iva) AS Iva, SUM(Total) AS Total FROM dbENC9 WHERE NUM_DOC > 0 AND ISNULL(Cancelado, 0) = 0 AND Origen = ''Clientes'' AND TipoComprobante IN (''ingreso'', ''I'') GROUP BY CAST(Anio AS int), MONTH(FechaFacturacion) ORDER BY Anio, Mes', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetComprasAnual_Zalrevik', 'Compras anuales por mes',
'SELECT CAST(Anio AS int) AS Anio, MONTH(FechaFacturacion) AS Mes, COUNT(*) AS Comprobantes, SUM(Subtotal) AS Subtotal, SUM(Descuento) AS Descuento, SUM(Iva) AS Iva, SUM(Total) AS Total FROM dbENC9 WHERE NUM_DOC > 0 AND ISNULL(Cancelado, 0) = 0 AND Origen = ''Proveedores'' AND TipoComprobante IN (''ingreso'', ''I'') GROUP BY CAST(Anio AS int), MONTH(FechaFacturacion) ORDER BY Anio, Mes', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetVentasCliente80-20_Zalrevik', 'Ventas por cliente 80-20',
'SELECT x.*, CASE WHEN x.Acumulado - x.Porcentaje < 80 THEN ''80'' ELSE ''20'' END AS Grupo FROM (SELECT RFCReceptor AS RFC, MAX(RazonSocialReceptor) AS RazonSocial, COUNT(*) AS Comprobantes, SUM(Total) AS Importe, SUM(Total) * 100.0 / SUM(SUM(Total)) OVER () AS Porcentaje, SUM(SUM(Total)) OVER (ORDER BY SUM(Total) DESC ROWS UNBOUNDED PRECEDING) * 100.0 / SUM(SUM(Total)) OVER () AS Acumulado FROM dbENC9 WHERE NUM_DOC > 0 AND ISNULL(Cancelado, 0) = 0 AND Origen = ''Clientes'' AND TipoComprobante IN (''ingreso'', ''I'') GROUP BY RFCReceptor) x ORDER BY x.Importe DESC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetComprasProveedor80-20_Zalrevik', 'Compras por proveedor 80-20',
'SELECT x.*, CASE WHEN x.Acumulado - x.Porcentaje < 80 THEN ''80'' ELSE ''20'' END AS Grupo FROM (SELECT RFCEmisor AS RFC, MAX(RazonSocialEmisor) AS RazonSocial, COUNT(*) AS Comprobantes, SUM(Total) AS Importe, SUM(Total) * 100.0 / SUM(SUM(Total)) OVER () AS Porcentaje, SUM(SUM(Total)) OVER (ORDER BY SUM(Total) DESC ROWS UNBOUNDED PRECEDING) * 100.0 / SUM(SUM(Total)) OVER () AS Acumulado FROM dbENC9 WHERE NUM_DOC > 0 AND ISNULL(Cancelado, 0) = 0 AND Origen = ''Proveedores'' AND TipoComprobante IN (''ingreso'', ''I'') GROUP BY RFCEmisor) x ORDER BY x.Importe DESC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetComprasProducto80-20_Zalrevik', 'Compras por producto 80-20',
'SELECT x.*, CASE WHEN x.Acumulado - x.Porcentaje < 80 THEN ''80'' ELSE ''20'' END AS Grupo FROM (SELECT d.ClaveProdServ, d.Descripcion, SUM(d.Cantidad) AS Cantidad, SUM(d.Importe) AS Importe, SUM(d.Importe) * 100.0 / SUM(SUM(d.Importe)) OVER () AS Porcentaje, SUM(SUM(d.Importe)) OVER (ORDER BY SUM(d.Importe) DESC ROWS UNBOUNDED PRECEDING) * 100.0 / SUM(SUM(d.Importe)) OVER () AS Acumulado FROM dbDET19 d INNER JOIN dbENC19 c ON c.NUM_DOC = d.NUM_DOC INNER JOIN dbENC9 m ON m.NUM_DOC = c.IdgMaestra WHERE m.NUM_DOC > 0 AND m.Origen = ''Proveedores'' AND m.TipoComprobante IN (''ingreso'', ''I'') AND ISNULL(m.Cancelado, 0) = 0 GROUP BY d.ClaveProdServ, d.Descripcion) x ORDER BY x.Importe DESC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetVentasProducto80-20_Zalrevik', 'Ventas por producto 80-20',
'SELECT x.*, CASE WHEN x.Acumulado - x.Porcentaje < 80 THEN ''80'' ELSE ''20'' END AS Grupo FROM (SELECT d.ClaveProdServ, d.Descripcion, SUM(d.Cantidad) AS Cantidad, SUM(d.Importe) AS Importe, SUM(d.Importe) * 100.0 / SUM(SUM(d.Importe)) OVER () AS Porcentaje, SUM(SUM(d.Importe)) OVER (ORDER BY SUM(d.Importe) DESC ROWS UNBOUNDED PRECEDING) * 100.0 / SUM(SUM(d.Importe)) OVER () AS Acumulado FROM dbDET19 d INNER JOIN dbENC19 c ON c.NUM_DOC = d.NUM_DOC INNER JOIN dbENC9 m ON m.NUM_DOC = c.IdgMaestra WHERE m.NUM_DOC > 0 AND m.Origen = ''Clientes'' AND m.TipoComprobante IN (''ingreso'', ''I'') AND ISNULL(m.Cancelado, 0) = 0 GROUP BY d.ClaveProdServ, d.Descripcion) x ORDER BY x.Importe DESC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetProductosAnual2_Zalrevik', 'Productos por año',
'SELECT CAST(m.Anio AS int) AS Anio, m.Origen, d.ClaveProdServ, d.Descripcion, COUNT(DISTINCT m.NUM_DOC) AS Comprobantes, SUM(d.Cantidad) AS Cantidad, SUM(d.Importe) AS Importe FROM dbDET19 d INNER JOIN dbENC19 c ON c.NUM_DOC = d.NUM_DOC INNER JOIN dbENC9 m ON m.NUM_DOC = c.IdgMaestra WHERE m.NUM_DOC > 0 AND m.Origen IN (''Clientes'', ''Proveedores'') AND m.TipoComprobante IN (''ingreso'', ''I'') AND ISNULL(m.Cancelado, 0) = 0 GROUP BY CAST(m.Anio AS int), m.Origen, d.ClaveProdServ, d.Descripcion ORDER BY Anio, m.Origen, Importe DESC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('IngresoVsEgresoAnual_Zalrevik', 'Ingresos contra egresos por mes',
'SELECT CAST(Anio AS int) AS Anio, MONTH(FechaFacturacion) AS Mes, SUM(CASE WHEN Origen = ''Clientes'' THEN Total ELSE 0 END) AS Ingresos, SUM(CASE WHEN Origen = ''Clientes'' THEN 0 ELSE Total END) AS Egresos, SUM(CASE WHEN Origen = ''Clientes'' THEN Total ELSE -Total END) AS Diferencia FROM dbENC9 WHERE NUM_DOC > 0 AND ISNULL(Cancelado, 0) = 0 AND ((Origen IN (''Clientes'', ''Proveedores'') AND TipoComprobante IN (''ingreso'', ''I'')) OR Origen = ''Recibos de Nómina'') GROUP BY CAST(Anio AS int), MONTH(FechaFacturacion) ORDER BY Anio, Mes', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('ResumenAnualClientSupplier_Zalrevik', 'Resumen anual de clientes y proveedores',
'SELECT CAST(Anio AS int) AS Anio, MONTH(FechaFacturacion) AS Mes, Origen, CASE WHEN Origen = ''Clientes'' THEN RFCReceptor ELSE RFCEmisor END AS RFC, CASE WHEN Origen = ''Clientes'' THEN RazonSocialReceptor ELSE RazonSocialEmisor END AS RazonSocial, Subtotal, Iva, Total FROM dbENC9 WHERE NUM_DOC > 0 AND ISNULL(Cancelado, 0) = 0 AND Origen IN (''Clientes'', ''Proveedores'') AND TipoComprobante IN (''ingreso'', ''I'')', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('EmpresaVsSATAnual_Zalrevik', 'Comprobantes de la empresa contra su estatus en el SAT',
'SELECT MONTH(FechaFacturacion) AS Mes, COUNT(*) AS Empresa, SUM(CASE WHEN EstatusSAT = ''VIGENTE'' THEN 1 ELSE 0 END) AS SAT FROM dbENC9 WHERE Anio = @Anio AND CHARINDEX(Origen, @Tipos) > 0 AND NUM_DOC > 0 AND ISNULL(Cancelado, 0) = 0 GROUP BY MONTH(FechaFacturacion) ORDER BY Mes', 0, 0);

INSERT INTO dbOLAPCUBES (NAME, DESCRIPTION, REPORTID, ROWFIELDS, COLUMNFIELDS, DATAFIELDS)
SELECT 'ResumenAnualClientSupplier_Zalrevik', 'Resumen anual de clientes y proveedores', ID, 'Origen,RFC,RazonSocial', 'Anio,Mes', 'Total' FROM dbREPORTS WHERE NAME = 'ResumenAnualClientSupplier_Zalrevik';

INSERT INTO dbDASHBOARDS (NAME, DESCRIPTION, REPORTID)
SELECT 'eDash_EmpresaVsSATAnual', 'Empresa contra SAT anual', ID FROM dbREPORTS WHERE NAME = 'EmpresaVsSATAnual_Zalrevik';
