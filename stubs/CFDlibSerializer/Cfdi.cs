// Stand-in for CFDlibSerializer.Entities.Cfd33 / Cfd40: the CFDI 3.3 and 4.0 documents as XmlSerializer classes
// (the attributes and nodes ImportCore reads), with Load(path) to read a file.
using System.IO;
using System.Xml;
using System.Xml.Serialization;

namespace CFDlibSerializer.Entities
{
    public abstract class ComprobanteBase
    {
        [XmlAttribute] public string Version { get; set; }
        [XmlAttribute] public string Serie { get; set; }
        [XmlAttribute] public string Folio { get; set; }
        [XmlAttribute] public string Fecha { get; set; }
        [XmlAttribute] public string FormaPago { get; set; }
        [XmlAttribute] public string CondicionesDePago { get; set; }
        [XmlAttribute] public decimal SubTotal { get; set; }
        [XmlAttribute] public decimal Descuento { get; set; }
        [XmlAttribute] public string Moneda { get; set; }
        [XmlAttribute] public decimal TipoCambio { get; set; }
        [XmlAttribute] public decimal Total { get; set; }
        [XmlAttribute] public string TipoDeComprobante { get; set; }
        [XmlAttribute] public string Exportacion { get; set; }
        [XmlAttribute] public string MetodoPago { get; set; }
        [XmlAttribute] public string LugarExpedicion { get; set; }

        protected static T Load<T>(string path)
        {
            using (var r = XmlReader.Create(path)) return (T)new XmlSerializer(typeof(T)).Deserialize(r);
        }

        public static T Parse<T>(string xml)
        {
            using (var r = XmlReader.Create(new StringReader(xml))) return (T)new XmlSerializer(typeof(T)).Deserialize(r);
        }
    }

    public class ComprobanteEmisor
    {
        [XmlAttribute] public string Rfc { get; set; }
        [XmlAttribute] public string Nombre { get; set; }
        [XmlAttribute] public string RegimenFiscal { get; set; }
    }

    public class ComprobanteReceptor
    {
        [XmlAttribute] public string Rfc { get; set; }
        [XmlAttribute] public string Nombre { get; set; }
        [XmlAttribute] public string UsoCFDI { get; set; }
        [XmlAttribute] public string DomicilioFiscalReceptor { get; set; }
        [XmlAttribute] public string RegimenFiscalReceptor { get; set; }
    }

    public class ComprobanteConcepto
    {
        [XmlAttribute] public string ClaveProdServ { get; set; }
        [XmlAttribute] public string NoIdentificacion { get; set; }
        [XmlAttribute] public decimal Cantidad { get; set; }
        [XmlAttribute] public string ClaveUnidad { get; set; }
        [XmlAttribute] public string Unidad { get; set; }
        [XmlAttribute] public string Descripcion { get; set; }
        [XmlAttribute] public decimal ValorUnitario { get; set; }
        [XmlAttribute] public decimal Importe { get; set; }
        [XmlAttribute] public decimal Descuento { get; set; }
        [XmlAttribute] public string ObjetoImp { get; set; }
        public ComprobanteImpuestosConcepto Impuestos { get; set; }
    }

    public class ComprobanteImpuestosConcepto
    {
        [XmlArrayItem("Traslado")] public ComprobanteImpuesto[] Traslados { get; set; }
        [XmlArrayItem("Retencion")] public ComprobanteImpuesto[] Retenciones { get; set; }
    }

    public class ComprobanteImpuestos : ComprobanteImpuestosConcepto
    {
        [XmlAttribute] public decimal TotalImpuestosTrasladados { get; set; }
        [XmlAttribute] public decimal TotalImpuestosRetenidos { get; set; }
    }

    public class ComprobanteImpuesto
    {
        [XmlAttribute] public decimal Base { get; set; }
        [XmlAttribute] public string Impuesto { get; set; }
        [XmlAttribute] public string TipoFactor { get; set; }
        [XmlAttribute] public decimal TasaOCuota { get; set; }
        [XmlAttribute] public decimal Importe { get; set; }
    }

    public class ComprobanteComplemento
    {
        [XmlAnyElement] public XmlElement[] Any { get; set; }
    }
}

namespace CFDlibSerializer.Entities.Cfd33
{
    [XmlRoot("Comprobante", Namespace = Ns)]
    [XmlType(Namespace = Ns)]
    public class Comprobante : ComprobanteBase
    {
        public const string Ns = "http://www.sat.gob.mx/cfd/3";
        public ComprobanteCfdiRelacionados CfdiRelacionados { get; set; }
        public ComprobanteEmisor Emisor { get; set; }
        public ComprobanteReceptor Receptor { get; set; }
        [XmlArrayItem("Concepto")] public ComprobanteConcepto[] Conceptos { get; set; }
        public ComprobanteImpuestos Impuestos { get; set; }
        public ComprobanteComplemento Complemento { get; set; }
        public ComprobanteComplemento Addenda { get; set; }

        public static Comprobante Load(string path) => Load<Comprobante>(path);
    }

    [XmlType(Namespace = Comprobante.Ns)]
    public class ComprobanteCfdiRelacionados
    {
        [XmlAttribute] public string TipoRelacion { get; set; }
        [XmlElement("CfdiRelacionado")] public ComprobanteCfdiRelacionadosCfdiRelacionado[] CfdiRelacionado { get; set; }
    }

    [XmlType(Namespace = Comprobante.Ns)]
    public class ComprobanteCfdiRelacionadosCfdiRelacionado
    {
        [XmlAttribute] public string UUID { get; set; }
    }
}

namespace CFDlibSerializer.Entities.Cfd40
{
    [XmlRoot("Comprobante", Namespace = Ns)]
    [XmlType(Namespace = Ns)]
    public class Comprobante : ComprobanteBase
    {
        public const string Ns = "http://www.sat.gob.mx/cfd/4";
        [XmlElement("CfdiRelacionados")] public ComprobanteCfdiRelacionados[] CfdiRelacionados { get; set; }
        public ComprobanteEmisor Emisor { get; set; }
        public ComprobanteReceptor Receptor { get; set; }
        [XmlArrayItem("Concepto")] public ComprobanteConcepto[] Conceptos { get; set; }
        public ComprobanteImpuestos Impuestos { get; set; }
        public ComprobanteComplemento Complemento { get; set; }
        public ComprobanteComplemento Addenda { get; set; }

        public static Comprobante Load(string path) => Load<Comprobante>(path);
    }

    [XmlType(Namespace = Comprobante.Ns)]
    public class ComprobanteCfdiRelacionados
    {
        [XmlAttribute] public string TipoRelacion { get; set; }
        [XmlElement("CfdiRelacionado")] public ComprobanteCfdiRelacionadosCfdiRelacionado[] CfdiRelacionado { get; set; }
    }

    [XmlType(Namespace = Comprobante.Ns)]
    public class ComprobanteCfdiRelacionadosCfdiRelacionado
    {
        [XmlAttribute] public string UUID { get; set; }
    }
}
