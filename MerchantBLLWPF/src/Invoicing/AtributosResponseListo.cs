using Newtonsoft.Json;
using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Respuesta de Listo a la firma con la llave privada guardada en su bóveda.
    /// </summary>
    public class AtributosResponseGenerateSignUsingPrivateKey
    {
        [JsonProperty("signature")]
        public string Signature { get; set; }
    }

    /// <summary>
    /// Respuesta de Listo a invoicing/certify_xml. Un error de timbrado llega con HTTP 200 y
    /// Status "error" (ErrorDescription dice por qué); si no, Invoice trae la factura timbrada.
    /// Los llamadores guardan este objeto serializado en listo_request.response.
    /// </summary>
    public class AtributosResponseCertify
    {
        [JsonProperty("status")]
        public string Status { get; set; }

        [JsonProperty("error_description", NullValueHandling = NullValueHandling.Ignore)]
        public string ErrorDescription { get; set; }

        [JsonProperty("invoice", NullValueHandling = NullValueHandling.Ignore)]
        public InvoiceListo Invoice { get; set; }

        public class InvoiceListo
        {
            [JsonProperty("id")]
            public string Id { get; set; }

            [JsonProperty("client_name")]
            public string ClientName { get; set; }

            [JsonProperty("currency")]
            public string Currency { get; set; }

            [JsonProperty("total")]
            public double Total { get; set; }

            /// <summary>El nombre del PDF es el UUID más ".pdf" (los llamadores lo guardan como UUID).</summary>
            [JsonProperty("pdf")]
            public ArchivoListo Pdf { get; set; }

            [JsonProperty("xml")]
            public ArchivoListo Xml { get; set; }

            [JsonProperty("invoice_id")]
            public string InvoiceId { get; set; }

            [JsonProperty("cfdi_payment_receipt_id")]
            public string CfdiPaymentReceiptId { get; set; }

            [JsonProperty("withholding_id")]
            public string WithholdingId { get; set; }
        }

        public class ArchivoListo
        {
            [JsonProperty("url")]
            public string Url { get; set; }

            [JsonProperty("filename")]
            public string Filename { get; set; }
        }
    }

    /// <summary>
    /// Respuesta de Listo a invoices/export_json?ids=...: por cada factura, los ids de sus
    /// archivos PDF y XML (que luego baja clsListo.ObtieneFacturaListo).
    /// </summary>
    public class AtributosResponseGetFilesIds
    {
        [JsonProperty("count")]
        public int Count { get; set; }

        [JsonProperty("results")]
        public List<ResultadoFilesIds> Results { get; set; }

        public class ResultadoFilesIds
        {
            [JsonProperty("id")]
            public string Id { get; set; }

            [JsonProperty("pdf_file_ids")]
            public List<long> PdfFileIds { get; set; }

            [JsonProperty("xml_file_ids")]
            public List<long> XmlFileIds { get; set; }
        }
    }
}
