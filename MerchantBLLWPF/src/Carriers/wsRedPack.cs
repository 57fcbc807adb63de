/*
 * Every RedpackWS operation goes through the private method Llama. Llama serializes each Guia with
 * the shared serializer as a "guias" element and wraps them, with PIN, idUsuario and guardar, in a
 * SOAP body named after the operation. It posts the body synchronously and reads the whole reply.
 * It then turns every element named "return", at any depth, into a Guia and returns them in
 * document order. The endpoint is read from the database on every call, so the serializer is the
 * only shared state.
 */
using MySqlConnector;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Serialization;

// Cliente SOAP de RedPack escrito a mano (en lugar de la referencia de servicio que no venia): los
// tipos y operaciones que usan ShippmentReturnList y ShipmentWarranty. Cada operacion manda las guias
// en un sobre SOAP a la URL de m_configuration ENDPOINT_REDPACK y regresa las guias de la respuesta.
namespace MerchantBLLWPF.wsRedPack
{
    public class RedpackWS
    {
        /// <summary>
        /// The namespace is used twice: as the ws prefix of the operation element and as the base
        /// of the SOAPAction header, so changing it changes both.
        /// </summary>
        const string Ns = "http://ws.redpack.com";

        /// <summary>Cobertura entre los codigos postales de remitente y consignatario.</summary>
        public Guia[] coberturaNacional(string PIN, int idUsuario, bool guardar, Guia[] guias) =>
            Llama("coberturaNacional", PIN, idUsuario, guardar, guias);

        /// <summary>Tarifas de cada guia (cotizaciones) y el resultado de la consulta.</summary>
        public Guia[] cotizacionNacional(string PIN, int idUsuario, bool guardar, Guia[] guias) =>
            Llama("cotizacionNacional", PIN, idUsuario, guardar, guias);

        /// <summary>Documenta las guias: regresa el numero de guia y la etiqueta de cada paquete.</summary>
        public Guia[] documentacion(string PIN, int idUsuario, bool guardar, Guia[] guias) =>
            Llama("documentacion", PIN, idUsuario, guardar, guias);

        /// <summary>
        /// Naming the root "guias" lets this one serializer write each request item and also read
        /// back each renamed "return" element.
        /// </summary>
        private static readonly XmlSerializer Serializador = new XmlSerializer(typeof(Guia), new XmlRootAttribute("guias"));

        private Guia[] Llama(string operacion, string PIN, int idUsuario, bool guardar, Guia[] guias)
        {
            var cuerpo = new StringBuilder();
            // All serializations append to one StringBuilder, so omitting the declaration keeps
            // each Guia from inserting an XML declaration inside the SOAP body.
            var opciones = new XmlWriterSettings { OmitXmlDeclaration = true };
            // An empty prefix mapped to an empty namespace stops the serializer from adding xsi
            // and xsd declarations to each guia element.
            var sinNs = new XmlSerializerNamespaces();
            sinNs.Add("", "");
            // Each Guia gets its own writer, so it is written as a separate fragment. An empty
            // array leaves only PIN, idUsuario and guardar in the body.
            foreach (Guia g in guias)
                using (var w = XmlWriter.Create(cuerpo, opciones))
                    Serializador.Serialize(w, g, sinNs);

            // The PIN is HTML-encoded so characters such as & or < cannot break the envelope. The
            // operation name and idUsuario are inserted as they are.
            string sobre = "<soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\" xmlns:ws=\"" + Ns + "\">" +
                           "<soapenv:Header/><soapenv:Body><ws:" + operacion + ">" +
                           "<PIN>" + WebUtility.HtmlEncode(PIN) + "</PIN><idUsuario>" + idUsuario + "</idUsuario>" +
                           "<guardar>" + (guardar ? "true" : "false") + "</guardar>" + cuerpo +
                           "</ws:" + operacion + "></soapenv:Body></soapenv:Envelope>";

            var request = (HttpWebRequest)WebRequest.Create(Url());
            request.Method = "POST";
            request.ContentType = "text/xml; charset=utf-8";
            request.Headers.Add("SOAPAction", "\"" + Ns + "/" + operacion + "\"");
            byte[] bytes = Encoding.UTF8.GetBytes(sobre);
            using (Stream s = request.GetRequestStream())
                s.Write(bytes, 0, bytes.Length);

            string respuesta;
            // GetResponse throws a WebException on an error status, such as a SOAP fault, so
            // failures reach the caller as exceptions, not as an empty array.
            using (var response = (HttpWebResponse)request.GetResponse())
            using (var reader = new StreamReader(response.GetResponseStream()))
                respuesta = reader.ReadToEnd();

            return XDocument.Parse(respuesta).Descendants().Where(e => e.Name.LocalName == "return")
                .Select(e =>
                {
                    e.Name = "guias";
                    // Giving every element its local name and dropping namespace declarations lets
                    // qualified and unqualified replies alike match Guia's plain property names;
                    // for example, a prefixed return element becomes a bare guias element.
                    foreach (XElement x in e.DescendantsAndSelf())
                    {
                        x.Attributes().Where(a => a.IsNamespaceDeclaration).Remove();
                        x.Name = x.Name.LocalName;
                    }
                    using (var r = e.CreateReader())
                        return (Guia)Serializador.Deserialize(r);
                }).ToArray();
        }

        private static string Url()
        {
            DataTable dt = new MerchantBLLWPF.Modelos.clsConexion().TraeDataTable(
                "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_REDPACK'", new MySqlParameter[0], CommandType.Text);
            // If the ENDPOINT_REDPACK row is missing, Rows[0] throws before any request is sent.
            return dt.Rows[0]["value"].ToString();
        }
    }

    public class Guia
    {
        public string numeroDeGuia { get; set; }
        public string referencia { get; set; }
        public string moneda { get; set; }
        public int flag { get; set; }
        /// <summary>
        /// By XmlSerializer convention, flag is written only when flagSpecified is true, and
        /// flagSpecified is set when flag is present in a reply; the other Specified properties
        /// work the same way.
        /// </summary>
        public bool flagSpecified { get; set; }
        public string auxiliar { get; set; }
        public IdDesc tipoEntrega { get; set; }
        public IdDesc tipoEnvio { get; set; }
        public IdDesc tipoIdentificacion { get; set; }
        public IdDesc tipoServicio { get; set; }
        public Direccion remitente { get; set; }
        public Direccion consignatario { get; set; }
        /// <summary>
        /// XmlElement makes each package a repeated sibling "paquetes" element with no wrapping
        /// element around the group.
        /// </summary>
        [XmlElement("paquetes")]
        public Paquete[] paquetes { get; set; }
        [XmlElement("cotizaciones")]
        public Cotizacion[] cotizaciones { get; set; }
        [XmlElement("resultadoConsumoWS")]
        public List<ResultadoConsumoWS> resultadoConsumoWS { get; set; }
    }

    public class IdDesc
    {
        public int id { get; set; }
        public bool idSpecified { get; set; }
        public string descripcion { get; set; }
        public string equivalencia { get; set; }
    }

    public class Direccion
    {
        public string nombre_Compania { get; set; }
        public string contacto { get; set; }
        public string calle { get; set; }
        public string numeroExterior { get; set; }
        public string numeroInterior { get; set; }
        public string colonia_Asentamiento { get; set; }
        public int codigoPostal { get; set; }
        public bool codigoPostalSpecified { get; set; }
        public string ciudad { get; set; }
        public string estado { get; set; }
        public string pais { get; set; }
        public string email { get; set; }
        public string referenciaUbicacion { get; set; }
        [XmlElement("telefonos")]
        public Telefono[] telefonos { get; set; }
    }

    public class Telefono
    {
        public string telefono { get; set; }
        public string LADA { get; set; }
        public string extension { get; set; }
    }

    public class Paquete
    {
        public int consecutivo { get; set; }
        public bool consecutivoSpecified { get; set; }
        public int alto { get; set; }
        public bool altoSpecified { get; set; }
        public int ancho { get; set; }
        public bool anchoSpecified { get; set; }
        public int largo { get; set; }
        public bool largoSpecified { get; set; }
        public double peso { get; set; }
        public bool pesoSpecified { get; set; }
        public string descripcion { get; set; }
        /// <summary>
        /// XmlSerializer carries byte arrays as base64 text, so the label arrives here already
        /// decoded into bytes.
        /// </summary>
        public byte[] formatoEtiqueta { get; set; }
    }

    public class Cotizacion
    {
        public IdDesc tipoServicio { get; set; }
        public double tarifa { get; set; }
    }

    public class ResultadoConsumoWS
    {
        public int estatus { get; set; }
        public string descripcion { get; set; }
    }
}
