// Stand-in for CFDLib.Bussines.FacturaHandler (the CFDI handler that asks the certification provider, Comercio
// Digital, to cancel a stamped CFDI). No provider can be reached here: the handler reads the CFDI XML it is given
// (UUID and issuer RFC of its TimbreFiscalDigital / Emisor, with System.Xml) and writes the cancellation request
// acknowledgement as XML for it. A CFDI without a stamp (no UUID) is refused with an exception.
using System;
using System.Xml;

namespace CFDLib.Bussines
{
    public class FacturaHandler
    {
        public string ComercioDigitalCancelaCFDI(string usuario, string password, string xmlCfdi)
        {
            if (string.IsNullOrEmpty(usuario) || string.IsNullOrEmpty(password))
                throw new ArgumentException("Faltan las credenciales del proveedor de certificación.");
            var doc = new XmlDocument();
            doc.LoadXml(xmlCfdi);
            string uuid = null, rfcEmisor = null;
            foreach (XmlElement e in doc.GetElementsByTagName("*"))
            {
                if (e.LocalName == "TimbreFiscalDigital" && uuid == null) uuid = e.GetAttribute("UUID");
                if (e.LocalName == "Emisor" && rfcEmisor == null)
                    rfcEmisor = e.HasAttribute("Rfc") ? e.GetAttribute("Rfc") : e.GetAttribute("rfc");
            }
            if (string.IsNullOrEmpty(uuid)) throw new InvalidOperationException("El CFDI no está timbrado (no tiene UUID).");

            var acuse = new XmlDocument();
            var root = acuse.CreateElement("Acuse");
            root.SetAttribute("Fecha", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss"));
            root.SetAttribute("RfcEmisor", rfcEmisor ?? "");
            var folios = acuse.CreateElement("Folios");
            var u = acuse.CreateElement("UUID");
            u.InnerText = uuid.ToUpperInvariant();
            folios.AppendChild(u);
            root.AppendChild(folios);
            acuse.AppendChild(root);
            return acuse.OuterXml;
        }
    }
}
