-- The printed vouchers and their layouts (SINF_VISORRPT, VERPAGO, the voucher screens and groups print or export
-- GetComprobantes / GetRecibos / GetRecibosSAT). They query the book gMaestra (imported vouchers, header table dbENC9,
-- created by the table verification, option GAA, after the eight default books of 20_corefoundation.sql). The reports
-- the other options run by name, the cube and the dashboard are in 30_reports.sql.

USE ZalrevikSys;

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
