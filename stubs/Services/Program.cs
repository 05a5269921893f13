// Stand-in for the web-service hosts the program talks to (which can't be had here): one small SOAP server on
// 127.0.0.1. Usage: dotnet Services.dll PORT DATAFOLDER   (the program's settings point each service's URL here).
//
//   /facturak  Facturak services (007 FacturakService / FacturakMxService.Service1, FacturakCFDIService.Service; ASMX)
//              HelloWorld -> "Hello World"; ValidateSATRequirementsWebService / ValidateSATRequirementsDetallado -> dtCFDIn
//              with IsValid/ResultMessage per row (the XML reads, is a CFDI, is stamped); UploadRPTFile stores the file
//              in DATAFOLDER/facturak and numbers the request; ExistRequest, GetStatusForRequest (1 received, 0 unknown),
//              GetReportInfo answer from those requests; GetCFDIsXFechas lists DATAFOLDER/facturak/*.xml of that issuer
//              and dates; CancelaCFDI takes (and records in cancelaciones.log) only a UUID of those CFDIs of that
//              issuer, and refuses any other (the SAT can't be reached).
//   /products  products service (001 ProductsService.Service)
//              GetProductos(serial, projectId) -> no products, as for an installation without a valid licence;
//              GetInstalacion(satellite, version) -> CLS_InstalacionInfo of that zip (URLDescarga), or nothing;
//              GET /products/files/NAME_VERSION.zip serves the zip itself.
//   /sap       SAP XML list service (006 ServiceReference1_LANTERO.SI_ListaXML_OB)
//              -> one ZW08_ST_LIST_XML (XML = base64 of the file) per CFDI in DATAFOLDER/sap/*.xml whose Emisor or
//              Receptor RFC is the RFC sent (parameter whose name holds RFC), whose Fecha lies between LOW and HIGH
//              (yyyyMMdd) and, when a type is sent (parameter whose name holds TYPE or TIPO; ALL = any), whose
//              TipoDeComprobante is that type.
//   /rallanix  Rallanix CFDI service (006 RallanixServiceReference, SI_Get_CFDI with MT_Get_CFDI)
//              -> MT_Get_CFDI_Response with ID_MSG/MSG and T_DOC holding one item (Fecha, CFDI text) per CFDI in
//              DATAFOLDER/rallanix/*.xml with that RFC and Fecha between Fecha_I and Fecha_F.
//   /sat       the SAT's voucher-status service (ConsultaCFDIService.Consulta, 002 CLS_ComprobanteBAL.EstatusAnteSAT)
//              -> ConsultaResult with Estado: "Cancelado" when the UUID (id= of expresionImpresa) is in
//              DATAFOLDER/facturak/cancelaciones.log, "Vigente" when a CFDI with that UUID is in DATAFOLDER/sat/*.xml
//              (and its issuer/receiver RFCs match re=/rr=), else "No Encontrado".
//   /license   license service: ALWAYS refuses (HTTP 500 with a SOAP fault), whatever is posted to it (SOAP, or the
//              form posts of CoreFoundation's CLS_LicenseServiceProxy to /license/OPERATION).
//
// Wire format: SOAP 1.1 or 1.2 envelope; the operation is the local name of the Body's first element and its
// parameters are that element's children (matched by local name). The answer is <OpResponse><OpResult>…</OpResult>
// </OpResponse> in the request's namespace (ASMX document/literal wrapped), array items named after their type.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;

static class Program
{
    static string dataFolder;
    static int port;

    static int Main(string[] args)
    {
        port = args.Length > 0 ? int.Parse(args[0]) : 8085;
        dataFolder = Path.GetFullPath(args.Length > 1 ? args[1] : "services-data");
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{port}/");
        listener.Start();
        Console.WriteLine($"Services stand-in on http://127.0.0.1:{port}/ (data: {dataFolder})");
        while (true)
        {
            var ctx = listener.GetContext();
            try { Handle(ctx); }
            catch (Exception ex)
            {
                try { Reply(ctx, 500, Fault("soap:Server", ex.Message, XNamespace.Get("http://schemas.xmlsoap.org/soap/envelope/"))); } catch { }
            }
        }
    }

    static void Handle(HttpListenerContext ctx)
    {
        var rawPath = ctx.Request.Url.AbsolutePath.Trim('/');
        Console.WriteLine($"{DateTime.Now:HH:mm:ss} {ctx.Request.HttpMethod} /{rawPath}");
        var path = rawPath.ToLowerInvariant();
        var service = path.Split('/')[0];
        if (ctx.Request.HttpMethod == "GET")
        {
            var file = path.StartsWith("products/files/") ? Path.Combine(dataFolder, "products", Path.GetFileName(rawPath)) : null;
            if (file != null && File.Exists(file))
            {
                var bytes = File.ReadAllBytes(file);
                ctx.Response.ContentType = "application/zip";
                ctx.Response.ContentLength64 = bytes.Length;
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
                ctx.Response.Close();
            }
            else { ctx.Response.StatusCode = 404; ctx.Response.Close(); }
            return;
        }

        if (service == "license")
        {
            var ns11 = XNamespace.Get("http://schemas.xmlsoap.org/soap/envelope/");
            Reply(ctx, 500, Fault("soap:Server", "Licencia rechazada: el servicio de licencias no autoriza este producto.", ns11));
            return;
        }
        XDocument request;
        using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) request = XDocument.Parse(r.ReadToEnd());
        var envNs = request.Root.Name.Namespace;
        var body = request.Root.Elements().First(e => e.Name.LocalName == "Body");
        var op = body.Elements().First();
        var ns = op.Name.Namespace;
        string P(string name) => op.Descendants().FirstOrDefault(e => e.Name.LocalName.Equals(name, StringComparison.OrdinalIgnoreCase))?.Value;

        Console.WriteLine($"{DateTime.Now:HH:mm:ss}   {service}.{op.Name.LocalName}");
        XElement result;
        switch (service)
        {
            case "facturak":
                result = Facturak(op, ns, P);
                break;
            case "products":
                result = Products(op, ns, P);
                break;
            case "sap":
                result = Sap(op, ns, P);
                break;
            case "rallanix":
                result = Rallanix(op, ns, P);
                break;
            case "sat":
                result = Sat(op, ns, P);
                break;
            default:
                ctx.Response.StatusCode = 404; ctx.Response.Close();
                return;
        }
        Reply(ctx, 200, new XElement(envNs + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", envNs.NamespaceName), new XElement(envNs + "Body", result)));
    }

    static XElement Wrap(XElement op, XNamespace ns, params object[] content) =>
        new XElement(ns + (op.Name.LocalName + "Response"), new XElement(ns + (op.Name.LocalName + "Result"), content));

    static XElement Facturak(XElement op, XNamespace ns, Func<string, string> p)
    {
        var dir = Path.Combine(dataFolder, "facturak");
        switch (op.Name.LocalName)
        {
            case "HelloWorld": return Wrap(op, ns, "Hello World");
            case "ValidateSATRequirementsWebService":
            case "ValidateSATRequirementsDetallado":
                return Wrap(op, ns, TableContent(Validate(ReadTable(op.Elements().First(e => e.Name.LocalName == "dtCFDIn")))));
            case "UploadRPTFile":
            {
                Directory.CreateDirectory(dir);
                int id = Directory.GetFiles(dir, "*.meta").Length + 1;
                File.WriteAllBytes(Path.Combine(dir, $"request_{id}_{Path.GetFileName(p("fileName"))}"), Convert.FromBase64String(p("file") ?? ""));
                new XElement("Request", new XAttribute("Id", id), new XAttribute("Fecha", DateTime.Now.ToString("s")),
                    op.Elements().Where(e => e.Name.LocalName != "file").Select(e => new XAttribute(e.Name.LocalName, e.Value)))
                    .Save(Path.Combine(dir, $"request_{id}.meta"));
                return Wrap(op, ns, id);
            }
            case "ExistRequest":
                return Wrap(op, ns, Requests(dir).Any(r => (string)r.Attribute("ProgramSec") == p("ProgramSec") && (string)r.Attribute("IdSec") == p("IdSec")
                    && string.Equals((string)r.Attribute("RFC"), p("RFC"), StringComparison.OrdinalIgnoreCase)) ? "true" : "false");
            case "GetStatusForRequest":
                // 1 = received (the stand-in processes nothing further), 0 = no such request.
                return Wrap(op, ns, Requests(dir).Any(r => (string)r.Attribute("Id") == p("idRequest")) ? 1 : 0);
            case "GetReportInfo":
            {
                var t = new System.Data.DataTable("ReportInfo");
                var req = Requests(dir).FirstOrDefault(r => (string)r.Attribute("Id") == p("idRequest"));
                foreach (var a in req?.Attributes() ?? Enumerable.Empty<XAttribute>()) t.Columns.Add(a.Name.LocalName);
                if (req != null) t.Rows.Add(req.Attributes().Select(a => (object)a.Value).ToArray());
                return Wrap(op, ns, TableContent(t));
            }
            case "GetCFDIsXFechas":
            {
                var t = new System.Data.DataTable("CFDIs");
                t.Columns.Add("UUID"); t.Columns.Add("Fecha"); t.Columns.Add("XML");
                var from = DateTime.Parse(p("FechaInicio"), CultureInfo.InvariantCulture);
                var to = DateTime.Parse(p("FechaFin"), CultureInfo.InvariantCulture);
                foreach (var c in Cfdis("facturak").Where(c => Att(Child(c.root, "Emisor"), "Rfc") == p("EmisorRFC") && Matches(c.root, p("EmisorRFC"), from, to)))
                    t.Rows.Add(Att(c.root.Descendants().FirstOrDefault(e => e.Name.LocalName == "TimbreFiscalDigital"), "UUID"), Att(c.root, "Fecha"), c.text);
                return Wrap(op, ns, TableContent(t));
            }
            case "CancelaCFDI":
            {
                // The stand-in can't reach the SAT: it takes the cancellation of one of its stored CFDIs of that issuer
                // and records it; any other UUID is refused.
                bool known = !string.IsNullOrEmpty(p("UUID")) && Cfdis("facturak").Any(c => Att(Child(c.root, "Emisor"), "Rfc") == p("EmisorRFC")
                    && p("UUID").Equals(Att(c.root.Descendants().FirstOrDefault(e => e.Name.LocalName == "TimbreFiscalDigital"), "UUID"), StringComparison.OrdinalIgnoreCase));
                if (known)
                {
                    Directory.CreateDirectory(dir);
                    File.AppendAllText(Path.Combine(dir, "cancelaciones.log"), $"{DateTime.Now:s}\t{p("EmisorRFC")}\t{p("UUID")}{Environment.NewLine}");
                }
                return Wrap(op, ns, known ? "true" : "false");
            }
            default: throw new InvalidOperationException("Operación desconocida: " + op.Name.LocalName);
        }
    }

    static IEnumerable<XElement> Requests(string dir) =>
        Directory.Exists(dir) ? Directory.GetFiles(dir, "*.meta").Select(XElement.Load) : Enumerable.Empty<XElement>();

    /// <summary>A DataTable sent in ASMX form (inline schema + diffgram).</summary>
    static System.Data.DataTable ReadTable(XElement parameter)
    {
        var ds = new System.Data.DataSet();
        var schema = parameter.Elements().First(e => e.Name.LocalName == "schema");
        var diffgram = parameter.Elements().FirstOrDefault(e => e.Name.LocalName == "diffgram");
        using (var r = schema.CreateReader()) ds.ReadXmlSchema(r);
        if (diffgram != null) using (var r = diffgram.CreateReader()) ds.ReadXml(r, System.Data.XmlReadMode.DiffGram);
        return ds.Tables[0];
    }

    /// <summary>A DataTable as ASMX sends it: its schema, then its rows as a diffgram.</summary>
    static object[] TableContent(System.Data.DataTable t)
    {
        if (string.IsNullOrEmpty(t.TableName)) t.TableName = "Table";
        var schema = new StringWriter(); t.WriteXmlSchema(schema);
        var rows = new StringWriter(); t.WriteXml(rows, System.Data.XmlWriteMode.DiffGram);
        return new object[] { XElement.Parse(schema.ToString()), XElement.Parse(rows.ToString()) };
    }

    /// <summary>
    /// The checks the stand-in can make on each voucher sent (column CFDXMLstring): the XML reads, is a CFDI and
    /// carries its stamp (TimbreFiscalDigital with a UUID). Adds IsValid and ResultMessage to each row.
    /// </summary>
    static System.Data.DataTable Validate(System.Data.DataTable t)
    {
        if (!t.Columns.Contains("IsValid")) t.Columns.Add("IsValid", typeof(bool));
        if (!t.Columns.Contains("ResultMessage")) t.Columns.Add("ResultMessage", typeof(string));
        foreach (System.Data.DataRow row in t.Rows)
        {
            string message;
            try
            {
                var root = XElement.Parse(row["CFDXMLstring"].ToString());
                var uuid = Att(root.Descendants().FirstOrDefault(e => e.Name.LocalName == "TimbreFiscalDigital"), "UUID");
                message = root.Name.LocalName != "Comprobante" ? "El archivo no es un CFDI."
                    : string.IsNullOrEmpty(uuid) ? "El CFDI no está timbrado." : "OK";
            }
            catch (Exception ex) { message = "XML no válido: " + ex.Message; }
            row["IsValid"] = message == "OK";
            row["ResultMessage"] = message;
        }
        return t;
    }

    // ---- products ------------------------------------------------------------------------------------------
    static IEnumerable<(string name, string version, string file)> Zips()
    {
        var dir = Path.Combine(dataFolder, "products");
        if (!Directory.Exists(dir)) yield break;
        foreach (var f in Directory.GetFiles(dir, "*.zip").OrderBy(f => f))
        {
            var stem = Path.GetFileNameWithoutExtension(f);
            var i = stem.LastIndexOf('_');
            yield return i > 0 ? (stem.Substring(0, i), stem.Substring(i + 1), Path.GetFileName(f)) : (stem, "", Path.GetFileName(f));
        }
    }

    static string FileUrl(string file) => $"http://127.0.0.1:{port}/products/files/{file}";

    static XElement Products(XElement op, XNamespace ns, Func<string, string> p)
    {
        switch (op.Name.LocalName)
        {
            case "GetProductos":
                // The products a licence offers; no licence ships or is made, so every installation is offered none.
                return Wrap(op, ns);
            case "GetInstalacion":
                string sat = p("Satellite") ?? op.Elements().ElementAtOrDefault(0)?.Value, ver = p("Version") ?? op.Elements().ElementAtOrDefault(1)?.Value;
                var zip = Zips().FirstOrDefault(z => z.name.Equals(sat, StringComparison.OrdinalIgnoreCase) && z.version == ver);
                if (zip.file == null) return new XElement(ns + "GetInstalacionResponse");
                return Wrap(op, ns, new XElement(ns + "Nombre", zip.name), new XElement(ns + "Version", zip.version), new XElement(ns + "URLDescarga", FileUrl(zip.file)));
            default: throw new InvalidOperationException("Operación desconocida: " + op.Name.LocalName);
        }
    }

    // ---- CFDI folders (SAP list, Rallanix) ------------------------------------------------------------------
    static IEnumerable<(string path, string text, XElement root)> Cfdis(string sub)
    {
        var dir = Path.Combine(dataFolder, sub);
        if (!Directory.Exists(dir)) yield break;
        foreach (var f in Directory.GetFiles(dir, "*.xml").OrderBy(f => f))
        {
            XElement root;
            var text = File.ReadAllText(f);
            try { root = XElement.Parse(text); } catch { continue; }
            yield return (f, text, root);
        }
    }

    static string Att(XElement e, string name) => e?.Attributes().FirstOrDefault(a => a.Name.LocalName.Equals(name, StringComparison.OrdinalIgnoreCase))?.Value;
    static XElement Child(XElement e, string name) => e.Elements().FirstOrDefault(c => c.Name.LocalName == name);

    static bool Matches(XElement cfdi, string rfc, DateTime from, DateTime to)
    {
        var rfcs = new[] { Att(Child(cfdi, "Emisor"), "Rfc"), Att(Child(cfdi, "Receptor"), "Rfc") };
        if (!string.IsNullOrEmpty(rfc) && !rfcs.Any(r => string.Equals(r, rfc, StringComparison.OrdinalIgnoreCase))) return false;
        if (!DateTime.TryParse(Att(cfdi, "Fecha"), CultureInfo.InvariantCulture, DateTimeStyles.None, out var fecha)) return false;
        return fecha.Date >= from.Date && fecha.Date <= to.Date;
    }

    static DateTime Day(string s, string format, DateTime otherwise) =>
        DateTime.TryParseExact(s ?? "", format, CultureInfo.InvariantCulture, DateTimeStyles.None, out var d) ? d : otherwise;

    static XElement Sap(XElement op, XNamespace ns, Func<string, string> p)
    {
        var from = Day(p("LOW"), "yyyyMMdd", DateTime.MinValue);
        var to = Day(p("HIGH"), "yyyyMMdd", from == DateTime.MinValue ? DateTime.MaxValue : from);
        string Leaf(params string[] parts) => op.Descendants().FirstOrDefault(e => !e.HasElements
            && parts.Any(x => e.Name.LocalName.IndexOf(x, StringComparison.OrdinalIgnoreCase) >= 0))?.Value;
        var rfc = Leaf("RFC", "STCD");
        var tipo = Leaf("TYPE", "TIPO");
        // A client that sends its dates as data contracts (WCF's DataContractSerializer, as Mono's WCF does) reads the
        // items back in that same namespace; an XmlSerializer client sends them unqualified and reads them so.
        var dataNs = op.Descendants().FirstOrDefault(e => e.Name.LocalName == "RSDSSELOPT")?.Name.Namespace;
        var contract = dataNs != null && dataNs.NamespaceName.StartsWith("http://schemas.datacontract.org/");
        XNamespace itemNs = contract ? dataNs : ns, xmlNs = contract ? dataNs : XNamespace.None;
        var items = Cfdis("sap").Where(c => Matches(c.root, rfc, from, to)
                && (string.IsNullOrEmpty(tipo) || tipo == "ALL" || string.Equals(Att(c.root, "TipoDeComprobante"), tipo, StringComparison.OrdinalIgnoreCase)))
            .Select(c => new XElement(itemNs + "ZW08_ST_LIST_XML", new XElement(xmlNs + "XML", Convert.ToBase64String(Encoding.UTF8.GetBytes(c.text))))).ToArray();
        return Wrap(op, ns, items);
    }

    static XElement Rallanix(XElement op, XNamespace ns, Func<string, string> p)
    {
        var from = Day(p("Fecha_I"), "yyyy-MM-dd", DateTime.MinValue);
        var to = Day(p("Fecha_F"), "yyyy-MM-dd", DateTime.MaxValue);
        var found = Cfdis("rallanix").Where(c => Matches(c.root, p("RFC"), from, to)).ToList();
        return new XElement(ns + "MT_Get_CFDI_Response",
            new XElement("ID_MSG", found.Count > 0 ? "0" : "1"),
            new XElement("MSG", found.Count > 0 ? $"{found.Count} CFDI encontrados" : "No se encontraron CFDI"),
            new XElement("T_DOC", found.Select(c => new XElement("item",
                new XElement("Fecha", DateTime.Parse(Att(c.root, "Fecha"), CultureInfo.InvariantCulture).ToString("yyyy-MM-dd")),
                new XElement("CFDI", c.text)))));
    }

    static XElement Sat(XElement op, XNamespace ns, Func<string, string> p)
    {
        // expresionImpresa: ?re=RFC&rr=RFC&tt=TOTAL&id=UUID
        var query = (p("expresionImpresa") ?? "").TrimStart('?').Split('&').Select(kv => kv.Split(new[] { '=' }, 2))
            .Where(kv => kv.Length == 2).GroupBy(kv => kv[0].ToLowerInvariant()).ToDictionary(g => g.Key, g => g.First()[1]);
        string Q(string k) => query.TryGetValue(k, out var v) ? v : "";
        var uuid = Q("id");
        var log = Path.Combine(dataFolder, "facturak", "cancelaciones.log");
        string estado;
        if (uuid != "" && File.Exists(log) && File.ReadLines(log).Any(l => l.Split('\t').Last().Equals(uuid, StringComparison.OrdinalIgnoreCase)))
            estado = "Cancelado";
        else if (uuid != "" && Cfdis("sat").Any(c => uuid.Equals(Att(c.root.Descendants().FirstOrDefault(e => e.Name.LocalName == "TimbreFiscalDigital"), "UUID"), StringComparison.OrdinalIgnoreCase)
                     && (Q("re") == "" || Q("re").Equals(Att(Child(c.root, "Emisor"), "Rfc"), StringComparison.OrdinalIgnoreCase))
                     && (Q("rr") == "" || Q("rr").Equals(Att(Child(c.root, "Receptor"), "Rfc"), StringComparison.OrdinalIgnoreCase))))
            estado = "Vigente";
        else
            estado = "No Encontrado";
        return new XElement(ns + "ConsultaResponse", new XElement(ns + "ConsultaResult", new XElement("Estado", estado)));
    }

    // ---- SOAP plumbing ------------------------------------------------------------------------------------
    static XElement Fault(string code, string message, XNamespace envNs)
    {
        XElement fault = envNs == "http://www.w3.org/2003/05/soap-envelope"
            ? new XElement(envNs + "Fault", new XElement(envNs + "Code", new XElement(envNs + "Value", code)),
                new XElement(envNs + "Reason", new XElement(envNs + "Text", new XAttribute(XNamespace.Xml + "lang", "es"), message)))
            : new XElement(envNs + "Fault", new XElement("faultcode", code), new XElement("faultstring", message));
        return new XElement(envNs + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", envNs.NamespaceName), new XElement(envNs + "Body", fault));
    }

    static void Reply(HttpListenerContext ctx, int status, XElement envelope)
    {
        var soap12 = envelope.Name.Namespace == "http://www.w3.org/2003/05/soap-envelope";
        var bytes = new UTF8Encoding(false).GetBytes("<?xml version=\"1.0\" encoding=\"utf-8\"?>" + envelope.ToString(SaveOptions.DisableFormatting));
        ctx.Response.StatusCode = status;
        ctx.Response.ContentType = (soap12 ? "application/soap+xml" : "text/xml") + "; charset=utf-8";
        ctx.Response.ContentLength64 = bytes.Length;
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
        ctx.Response.Close();
    }
}
