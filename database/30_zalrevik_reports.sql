-- Saved reports, the OLAP cube and the dashboard that Zalrevik's options run by name (CLS_MenuOption: GAX, GAY,
-- GBG, GBH, GJ, GJA, GJC, GJD, GJE, GJF through PerformReport; GJG the cube; GJH the dashboard; the printed
-- vouchers GetComprobantes / GetRecibos / GetRecibosSAT of SINF_VISORRPT, VERPAGO, the voucher screens and groups).
-- They query the book gMaestra (imported vouchers). Its header table is dbENC9: the program's table verification
-- (option GAA) creates the module books after the eight default books of 20_corefoundation.sql, gMaestra first.
-- Origen: 'Clientes' (issued: sales), 'Proveedores' (received: purchases), 'Recibos de Nómina' (payroll receipts).

USE ZalrevikSys;

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('Zalrevik_RecibosDuplicados', 'Recibos de nómina duplicados',
'SELECT RFCReceptor, RazonSocialReceptor, FechaPago, Total, COUNT(*) AS Recibos FROM dbENC9 WHERE Origen = ''Recibos de Nómina'' AND ISNULL(Cancelado, 0) = 0 GROUP BY RFCReceptor, RazonSocialReceptor, FechaPago, Total HAVING COUNT(*) > 1 ORDER BY RFCReceptor, FechaPago', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('Zalrevik_NomiExcel', 'Recibos de nómina',
'SELECT Anio, Mes, uuid, RFCEmisor, RFCReceptor, RazonSocialReceptor, ClaveNomina, TipoNomina, PeriodicidadPago, FechaPago, Subtotal, Descuento, Total FROM dbENC9 WHERE Origen = ''Recibos de Nómina'' AND ISNULL(Cancelado, 0) = 0 ORDER BY FechaPago, RFCReceptor', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetVentasAnual_Zalrevik', 'Ventas anuales por mes',
'SELECT Anio, MONTH(FechaFacturacion) AS Mes, COUNT(*) AS Comprobantes, SUM(Subtotal) AS Subtotal, SUM(Iva) AS Iva, SUM(Total) AS Total FROM dbENC9 WHERE Origen = ''Clientes'' AND ISNULL(Cancelado, 0) = 0 GROUP BY Anio, MONTH(FechaFacturacion) ORDER BY Anio, Mes', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetComprasAnual_Zalrevik', 'Compras anuales por mes',
'SELECT Anio, MONTH(FechaFacturacion) AS Mes, COUNT(*) AS Comprobantes, SUM(Subtotal) AS Subtotal, SUM(Iva) AS Iva, SUM(Total) AS Total FROM dbENC9 WHERE Origen = ''Proveedores'' AND ISNULL(Cancelado, 0) = 0 GROUP BY Anio, MONTH(FechaFacturacion) ORDER BY Anio, Mes', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetVentasCliente80-20_Zalrevik', 'Ventas por cliente 80-20',
'SELECT RFCReceptor AS RFC, RazonSocialReceptor AS RazonSocial, SUM(Total) AS Total, SUM(Total) * 100.0 / (SELECT SUM(Total) FROM dbENC9 WHERE Origen = ''Clientes'' AND ISNULL(Cancelado, 0) = 0) AS Porcentaje FROM dbENC9 WHERE Origen = ''Clientes'' AND ISNULL(Cancelado, 0) = 0 GROUP BY RFCReceptor, RazonSocialReceptor ORDER BY Total DESC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetComprasProveedor80-20_Zalrevik', 'Compras por proveedor 80-20',
'SELECT RFCEmisor AS RFC, RazonSocialEmisor AS RazonSocial, SUM(Total) AS Total, SUM(Total) * 100.0 / (SELECT SUM(Total) FROM dbENC9 WHERE Origen = ''Proveedores'' AND ISNULL(Cancelado, 0) = 0) AS Porcentaje FROM dbENC9 WHERE Origen = ''Proveedores'' AND ISNULL(Cancelado, 0) = 0 GROUP BY RFCEmisor, RazonSocialEmisor ORDER BY Total DESC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetComprasProducto80-20_Zalrevik', 'Compras por producto 80-20',
'SELECT d.ClaveProdServ, d.Descripcion, SUM(d.Cantidad) AS Cantidad, SUM(d.Importe) AS Importe FROM dbDET19 d INNER JOIN dbENC19 c ON c.NUM_DOC = d.NUM_DOC WHERE c.Origen = ''Proveedores'' AND ISNULL(c.Cancelado, 0) = 0 GROUP BY d.ClaveProdServ, d.Descripcion ORDER BY Importe DESC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetVentasProducto80-20_Zalrevik', 'Ventas por producto 80-20',
'SELECT d.ClaveProdServ, d.Descripcion, SUM(d.Cantidad) AS Cantidad, SUM(d.Importe) AS Importe FROM dbDET19 d INNER JOIN dbENC19 c ON c.NUM_DOC = d.NUM_DOC WHERE c.Origen = ''Clientes'' AND ISNULL(c.Cancelado, 0) = 0 GROUP BY d.ClaveProdServ, d.Descripcion ORDER BY Importe DESC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetProductosAnual2_Zalrevik', 'Productos por año',
'SELECT YEAR(c.FechaFacturacion) AS Anio, c.Origen, d.ClaveProdServ, d.Descripcion, SUM(d.Cantidad) AS Cantidad, SUM(d.Importe) AS Importe FROM dbDET19 d INNER JOIN dbENC19 c ON c.NUM_DOC = d.NUM_DOC WHERE ISNULL(c.Cancelado, 0) = 0 GROUP BY YEAR(c.FechaFacturacion), c.Origen, d.ClaveProdServ, d.Descripcion ORDER BY Anio, c.Origen, Importe DESC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('IngresoVsEgresoAnual_Zalrevik', 'Ingresos contra egresos por mes',
'SELECT Anio, MONTH(FechaFacturacion) AS Mes, SUM(CASE WHEN Origen = ''Clientes'' THEN Total ELSE 0 END) AS Ingresos, SUM(CASE WHEN Origen = ''Proveedores'' THEN Total ELSE 0 END) AS Egresos FROM dbENC9 WHERE Origen IN (''Clientes'', ''Proveedores'') AND ISNULL(Cancelado, 0) = 0 GROUP BY Anio, MONTH(FechaFacturacion) ORDER BY Anio, Mes', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('ResumenAnualClientSupplier_Zalrevik', 'Resumen anual de clientes y proveedores',
'SELECT Anio, MONTH(FechaFacturacion) AS Mes, Origen, CASE WHEN Origen = ''Clientes'' THEN RazonSocialReceptor ELSE RazonSocialEmisor END AS RazonSocial, Subtotal, Iva, Total FROM dbENC9 WHERE Origen IN (''Clientes'', ''Proveedores'') AND ISNULL(Cancelado, 0) = 0', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('EmpresaVsSATAnual_Zalrevik', 'Comprobantes de la empresa contra su estatus en el SAT',
'SELECT MONTH(FechaFacturacion) AS Mes, COUNT(*) AS Empresa, SUM(CASE WHEN EstatusSAT = ''VIGENTE'' THEN 1 ELSE 0 END) AS SAT FROM dbENC9 WHERE Anio = @Anio AND CHARINDEX(Origen, @Tipos) > 0 AND ISNULL(Cancelado, 0) = 0 GROUP BY MONTH(FechaFacturacion) ORDER BY Mes', 0, 0);

-- The printed vouchers: @gMaestraIds is the list of gMaestra ids (NUM_DOC) separated by commas.
INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetComprobantes', 'Comprobantes',
'SELECT NUM_DOC AS ID, uuid, Serie, Folio, FechaFacturacion, FechaTimbrado, Origen, TipoComprobante, RFCEmisor, RazonSocialEmisor, RFCReceptor, RazonSocialReceptor, Subtotal, Descuento, Iva, Total, Moneda, TipoDeCambio, FormaDePago, MetodoDePago, LugarExpedicion, EstatusSAT FROM dbENC9 WHERE CHARINDEX('','' + CAST(NUM_DOC AS nvarchar(20)) + '','', '','' + @gMaestraIds + '','') > 0 ORDER BY NUM_DOC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetRecibos', 'Recibos de nómina',
'SELECT NUM_DOC AS ID, uuid, Serie, Folio, FechaFacturacion, FechaTimbrado, RFCEmisor, RazonSocialEmisor, RFCReceptor, RazonSocialReceptor, ClaveNomina, TipoNomina, PeriodicidadPago, FechaPago, MontoPago, Subtotal, Descuento, Total FROM dbENC9 WHERE CHARINDEX('','' + CAST(NUM_DOC AS nvarchar(20)) + '','', '','' + @gMaestraIds + '','') > 0 ORDER BY NUM_DOC', 0, 0);

INSERT INTO dbREPORTS (NAME, DESCRIPTION, SQLSTATEMENT, REPORTTYPE, ACTUALIZARPORCHK) VALUES ('GetRecibosSAT', 'Recibos de nómina con su estatus en el SAT',
'SELECT NUM_DOC AS ID, uuid, FechaTimbrado, RFCEmisor, RFCReceptor, RazonSocialReceptor, FechaPago, Total, EstatusSAT, FechaIniSAT, FechaUltSAT, FechaCambioEstatus FROM dbENC9 WHERE CHARINDEX('','' + CAST(NUM_DOC AS nvarchar(20)) + '','', '','' + @gMaestraIds + '','') > 0 ORDER BY NUM_DOC', 0, 0);

-- Their layouts, stored with each report (attachment REPORT of the report's id) and written as RPT\{name}.rpt when a
-- voucher is printed or exported to PDF: a layout without design of its own, the export writes the report's data.
INSERT INTO dbFilesAttach (ProgramSec, IdSec, FileName, ContentType, FileSize, AttachDate, FileData)
SELECT 'REPORT', ID, NAME + '.rpt', 'application/octet-stream', DATALENGTH('Formato sin diseno propio: la exportacion del reporte escribe sus datos.'), GETDATE(),
    CAST('Formato sin diseno propio: la exportacion del reporte escribe sus datos.' AS varbinary(max)) FROM dbREPORTS WHERE NAME IN ('GetComprobantes', 'GetRecibos', 'GetRecibosSAT');

INSERT INTO dbOLAPCUBES (NAME, DESCRIPTION, REPORTID, ROWFIELDS, COLUMNFIELDS, DATAFIELDS)
SELECT 'ResumenAnualClientSupplier_Zalrevik', 'Resumen anual de clientes y proveedores', ID, 'Origen,RazonSocial', 'Anio', 'Total' FROM dbREPORTS WHERE NAME = 'ResumenAnualClientSupplier_Zalrevik';

INSERT INTO dbDASHBOARDS (NAME, DESCRIPTION, REPORTID)
SELECT 'eDash_EmpresaVsSATAnual', 'Empresa contra SAT anual', ID FROM dbREPORTS WHERE NAME = 'EmpresaVsSATAnual_Zalrevik';
