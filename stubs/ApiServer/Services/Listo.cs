// Stand-in for the Listo e-invoicing API (replaces its CFDI 4.0 XML generation, the private-key
// vault signature, the certification (timbrado), the invoice export, file download, cancellation
// and e-mail) for MerchantUltimate ModelListoFac.vb, BitacoraFacturacionListo.InvoiceActions/.ListoSendAndInvoice.vb,
// BitacoraVentasCS.ListoInvoice.vb, SaleOrderDetailForm.LabelUploadsAndListoInvoices.vb and MerchantBLLWPF
// Invoicing/clsListo.cs.
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_LISTO_API_URL_PROD, ENDPOINT_LISTO_API_URL_DES -> http://127.0.0.1:8089/listo/api/
//   ENDPOINT_LISTO_TOKEN_*  -> any text (header "Authorization: Token <it>"; without it 401)
//   ENDPOINT_LISTO_RFC_ID_*, ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_* -> any id (a key pair is made per pair)
//   ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_* -> 20 digits; ENDPOINT_LISTO_CERTIFICADO_BASE64_* -> base64
// generate_xml answers, per invoice of the request array, [{"xml":"<base64 CFDI>","original_chain":"||…||"}]
// (NoCertificado still 20 zeros, which the callers replace); the clients cut the base64 out of
// that text, and like the real service the certification reads it ignoring non-base64 characters.
// The vault signs any message (RSA-SHA256); the certification takes only a signature this server
// made over a message that holds the XML, stamps a UUID (TimbreFiscalDigital), keeps the invoice
// with a PDF and the XML as files, and answers stamp errors with HTTP 200 and status "error".
// A cancellation takes the SAT reason ("motive" 01-04; 01 also names the "substitution" UUID) and
// leaves the invoice PRE_CANCELADA.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using iTextSharp.text;
using iTextSharp.text.pdf;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Listo : IService
    {
        static readonly XNamespace Cfdi = "http://www.sat.gob.mx/cfd/4";
        static readonly XNamespace Tfd = "http://www.sat.gob.mx/TimbreFiscalDigital";
        const string ZeroCert = "00000000000000000000";

        sealed class Invoice
        {
            public int Id;
            public string Uuid;
            public string ClientName;
            public string Currency;
            public double Total;
            public string Status = "VIGENTE";
            public int PdfFileId;
            public int XmlFileId;
            public JObject Cancellation;
            public List<string> MailedTo = new List<string>();
        }

        sealed class StoredFile
        {
            public string ContentType;
            public byte[] Bytes;
        }

        static readonly object Gate = new object();
        static readonly Dictionary<string, RSA> Keys = new Dictionary<string, RSA>();
        static readonly Dictionary<string, string> Signed = new Dictionary<string, string>();   // signature -> message
        static readonly HashSet<string> Stamped = new HashSet<string>();                        // seals already certified
        /// <summary>
        /// Certified invoices and their files live only in these in-memory tables, so all of them
        /// are gone after a restart, unlike in the hosted service.
        /// </summary>
        static readonly Dictionary<int, Invoice> Invoices = new Dictionary<int, Invoice>();
        static readonly Dictionary<int, StoredFile> Files = new Dictionary<int, StoredFile>();
        static int _nextInvoice = 5000, _nextFile = 90000;

        public void Register(Router r)
        {
            r.Post("/listo/api/invoicing/generate_xml", GenerateXml);
            r.Post("/listo/api/vault/rfcs/{rfc}/private_keys/{key}/sign", Sign);
            r.Post("/listo/api/invoicing/certify_xml", Certify);
            r.Get("/listo/api/invoices/export_json", ExportJson);
            r.Get("/listo/api/files/{id}", File);
            r.Post("/listo/api/invoicing/cancel/invoice/{id}", Cancel);
            r.Post("/listo/api/invoices/{id}/send_by_email", SendByEmail);
        }

        static bool Authorized(Req q)
        {
            var a = q.Header("Authorization")?.Trim() ?? "";
            return a.StartsWith("Token ", StringComparison.OrdinalIgnoreCase) && a.Substring(6).Trim().Length > 0;
        }

        static Reply Detail(int status, string message) => Reply.Json(new JObject { ["detail"] = message }, status);

        static Reply NoAuth() => Detail(401, "Authentication credentials were not provided.");

        static string Money(double v) => v.ToString("0.00", CultureInfo.InvariantCulture);

        static double Rate(JToken rate)
        {
            var r = Pricing.Num(rate);
            return r > 1 ? r / 100 : r;
        }

        // ---- generate_xml ------------------------------------------------------------------------

        Reply GenerateXml(Req q)
        {
            if (!Authorized(q)) return NoAuth();
            var body = q.Json();
            var invoices = body as JArray ?? (body is JObject o ? new JArray(o) : null);
            if (invoices == null || invoices.Count == 0) return Detail(400, "Se espera un arreglo de facturas.");
            var answer = new JArray();
            foreach (var inv in invoices.OfType<JObject>())
            {
                var error = Validate(inv);
                if (error != null) return Detail(400, error);
                var xml = BuildXml(inv, out var chain);
                answer.Add(new JObject { ["xml"] = Convert.ToBase64String(Encoding.UTF8.GetBytes(xml)), ["original_chain"] = chain });
            }
            return Reply.Json(answer);
        }

        static string Validate(JObject inv)
        {
            if (string.IsNullOrWhiteSpace((string)inv["issuer"]?["rfc"])) return "issuer.rfc es requerido";
            if (string.IsNullOrWhiteSpace((string)inv["receiver"]?["rfc"])) return "receiver.rfc es requerido";
            if (string.IsNullOrWhiteSpace((string)inv["folio"])) return "folio es requerido";
            var items = inv["items"] as JArray;
            if (items == null || items.Count == 0) return "items es requerido";
            for (int i = 0; i < items.Count; i++)
            {
                if (Pricing.Num(items[i]["quantity"]) <= 0) return $"items[{i}].quantity invalido";
                if (Pricing.Num(items[i]["unitary_amount"]) < 0) return $"items[{i}].unitary_amount invalido";
                if (string.IsNullOrWhiteSpace((string)items[i]["description"])) return $"items[{i}].description es requerido";
            }
            return null;
        }

        /// <summary>The CFDI 4.0 of one request invoice (seal and certificate still empty) and its
        /// original chain (cadena original).</summary>
        static string BuildXml(JObject inv, out string chain)
        {
            double subtotal = 0, taxes = 0;
            var conceptos = new XElement(Cfdi + "Conceptos");
            foreach (var it in (JArray)inv["items"])
            {
                double qty = Pricing.Num(it["quantity"]), unit = Pricing.Num(it["unitary_amount"]);
                double importe = Math.Round(qty * unit, 2);
                subtotal += importe;
                var concepto = new XElement(Cfdi + "Concepto",
                    new XAttribute("ClaveProdServ", (string)it["product_code"] ?? "01010101"),
                    new XAttribute("NoIdentificacion", (string)it["id"] ?? ""),
                    new XAttribute("Cantidad", qty.ToString(CultureInfo.InvariantCulture)),
                    new XAttribute("ClaveUnidad", (string)it["units_code"] ?? "ACT"),
                    new XAttribute("Unidad", (string)it["units"] ?? "ACT"),
                    new XAttribute("Descripcion", (string)it["description"]),
                    new XAttribute("ValorUnitario", Money(unit)),
                    new XAttribute("Importe", Money(importe)),
                    new XAttribute("ObjetoImp", (string)it["taxation_type"] ?? "02"));
                var traslados = new XElement(Cfdi + "Traslados");
                foreach (var pt in (it["taxes"]?["pass_through"] as JArray) ?? new JArray())
                {
                    double amount = Math.Round(Pricing.Num(pt["amount"]), 2);
                    taxes += amount;
                    traslados.Add(new XElement(Cfdi + "Traslado",
                        new XAttribute("Base", Money(Pricing.Num(pt["base"]))),
                        new XAttribute("Impuesto", ((string)pt["tax"] ?? "IVA").ToUpperInvariant() == "IVA" ? "002" : (string)pt["tax"]),
                        new XAttribute("TipoFactor", "Tasa"),
                        new XAttribute("TasaOCuota", Rate(pt["rate"]).ToString("0.000000", CultureInfo.InvariantCulture)),
                        new XAttribute("Importe", Money(amount))));
                }
                if (traslados.HasElements) concepto.Add(new XElement(Cfdi + "Impuestos", traslados));
                conceptos.Add(concepto);
            }
            subtotal = Math.Round(subtotal, 2);
            taxes = Math.Round(taxes, 2);
            double total = Math.Round(subtotal + taxes, 2);

            var issuer = (JObject)inv["issuer"];
            var receiver = (JObject)inv["receiver"];
            var fecha = DateTime.TryParse((string)inv["issued_on"], CultureInfo.InvariantCulture, DateTimeStyles.None, out var f) ? f : DateTime.Now;
            var comprobante = new XElement(Cfdi + "Comprobante",
                new XAttribute(XNamespace.Xmlns + "cfdi", Cfdi.NamespaceName),
                new XAttribute("Version", (string)inv["version"] ?? "4.0"),
                new XAttribute("Serie", (string)inv["series"] ?? ""),
                new XAttribute("Folio", (string)inv["folio"]),
                new XAttribute("Fecha", fecha.ToString("yyyy-MM-ddTHH:mm:ss")),
                new XAttribute("Sello", ""),
                new XAttribute("FormaPago", (string)inv["payment_method"] ?? "99"),
                new XAttribute("NoCertificado", ZeroCert),
                new XAttribute("Certificado", ""),
                new XAttribute("SubTotal", Money(subtotal)),
                new XAttribute("Moneda", (string)inv["currency"] ?? "MXN"),
                new XAttribute("TipoCambio", (string)inv["exchange_rate"] ?? "1"),
                new XAttribute("Total", Money(total)),
                new XAttribute("TipoDeComprobante", "I"),
                new XAttribute("Exportacion", (string)inv["export_type"] ?? "01"),
                new XAttribute("MetodoPago", (string)inv["payment_form"] ?? "PUE"),
                new XAttribute("LugarExpedicion", (string)inv["issued_at"] ?? ""),
                new XElement(Cfdi + "Emisor",
                    new XAttribute("Rfc", (string)issuer["rfc"]),
                    new XAttribute("Nombre", (string)issuer["rfc_name"] ?? ""),
                    new XAttribute("RegimenFiscal", (string)issuer["tax_regime"] ?? "")),
                new XElement(Cfdi + "Receptor",
                    new XAttribute("Rfc", (string)receiver["rfc"]),
                    new XAttribute("Nombre", (string)receiver["rfc_name"] ?? ""),
                    new XAttribute("DomicilioFiscalReceptor", (string)receiver["address"]?["postal_code"] ?? (string)inv["issued_at"] ?? ""),
                    new XAttribute("RegimenFiscalReceptor", (string)receiver["tax_regime"] ?? ""),
                    new XAttribute("UsoCFDI", (string)receiver["intended_use"] ?? "")),
                conceptos);
            // A single summary Traslado is written with a fixed IVA rate of 0.160000 and the
            // subtotal as Base, whatever rates and bases the items carried, whereas a CFDI 4.0
            // groups the document-level transfers by tax and rate and uses the sum of the item
            // bases.
            if (taxes > 0)
                comprobante.Add(new XElement(Cfdi + "Impuestos", new XAttribute("TotalImpuestosTrasladados", Money(taxes)),
                    new XElement(Cfdi + "Traslados", new XElement(Cfdi + "Traslado",
                        new XAttribute("Base", Money(subtotal)), new XAttribute("Impuesto", "002"), new XAttribute("TipoFactor", "Tasa"),
                        new XAttribute("TasaOCuota", "0.160000"), new XAttribute("Importe", Money(taxes))))));

            // This chain holds only these header values and the two RFCs, while the SAT original
            // chain of a CFDI 4.0 also takes the issuer and receiver names and regimes, each
            // concept and the taxes, so it differs from one built with the SAT transformation.
            chain = "||" + string.Join("|", new[]
            {
                comprobante.Attribute("Version").Value, comprobante.Attribute("Serie").Value, comprobante.Attribute("Folio").Value,
                comprobante.Attribute("Fecha").Value, comprobante.Attribute("FormaPago").Value, ZeroCert, Money(subtotal),
                comprobante.Attribute("Moneda").Value, Money(total), "I", comprobante.Attribute("Exportacion").Value,
                comprobante.Attribute("MetodoPago").Value, comprobante.Attribute("LugarExpedicion").Value,
                (string)issuer["rfc"], (string)receiver["rfc"],
            }) + "||";
            return new XDocument(new XDeclaration("1.0", "UTF-8", null), comprobante).Declaration + comprobante.ToString(SaveOptions.DisableFormatting);
        }

        // ---- vault signature ----------------------------------------------------------------------

        Reply Sign(Req q)
        {
            if (!Authorized(q)) return NoAuth();
            var message = (string)q.Json()?["message"];
            if (string.IsNullOrEmpty(message)) return Detail(400, "message es requerido");
            string signature;
            lock (Gate)
            {
                var keyName = q.Route["rfc"] + "|" + q.Route["key"];
                if (!Keys.TryGetValue(keyName, out var rsa))
                {
                    rsa = new RSACryptoServiceProvider(2048);
                    Keys[keyName] = rsa;
                }
                signature = Convert.ToBase64String(rsa.SignData(Encoding.UTF8.GetBytes(message), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1));
                Signed[signature] = message;
            }
            return Reply.Json(new JObject { ["signature"] = signature });
        }

        // ---- certification --------------------------------------------------------------------------

        static Reply StampError(string description) => Reply.Json(new JObject { ["status"] = "error", ["error_description"] = description });

        /// <summary>The base64 text decoded as Python's decoder does it: characters outside the
        /// alphabet (a closing quote the client kept) are left out.</summary>
        static string Base64Clean(string s) => Regex.Replace(s ?? "", "[^A-Za-z0-9+/=]", "");

        Reply Certify(Req q)
        {
            if (!Authorized(q)) return NoAuth();
            var b = q.Json() as JObject;
            if (b == null) return Detail(400, "Se espera un objeto JSON.");
            var xmlB64 = Base64Clean((string)b["xml"]);
            var signature = ((string)b["signature"] ?? "").Trim();
            var certNum = ((string)b["certificate_num"] ?? "").Trim();
            var certificate = Base64Clean((string)b["certificate"]);

            // The seal is accepted only when it is found among this server's own signatures; it is
            // not verified over the original chain with the public key of the submitted
            // certificate, as SAT rules require of a certifier.
            string signedMessage;
            lock (Gate) Signed.TryGetValue(signature, out signedMessage);
            if (signedMessage == null) return StampError("CFDI40102 - El sello no fue generado con una llave registrada.");
            if (xmlB64.Length == 0 || !signedMessage.Contains(xmlB64)) return StampError("CFDI40102 - El sello no corresponde al XML.");
            // Any 20 digits other than ZeroCert pass here, and no registry of issuer certificates
            // is consulted, as a certifier would do.
            if (!Regex.IsMatch(certNum, "^[0-9]{20}$") || certNum == ZeroCert) return StampError("CFDI40103 - El numero de certificado es invalido.");
            if (certificate.Length == 0) return StampError("CFDI40104 - Falta el certificado.");

            XDocument doc;
            try { doc = XDocument.Parse(Encoding.UTF8.GetString(Convert.FromBase64String(xmlB64))); }
            catch (Exception) { return StampError("CFDI40101 - El XML no es valido."); }
            var c = doc.Root;
            if (c == null || c.Name != Cfdi + "Comprobante") return StampError("CFDI40101 - El XML no es un CFDI 4.0.");

            lock (Gate)
            {
                // A repeat is detected only by its seal: the same XML signed again carries a new
                // signature and is stamped with a second UUID, because the XML itself is not
                // checked for an earlier TimbreFiscalDigital.
                if (!Stamped.Add(signature)) return StampError("307 - El CFDI contiene un timbre previo.");
            }

            var uuid = Guid.NewGuid().ToString().ToUpperInvariant();
            c.SetAttributeValue("NoCertificado", certNum);
            c.SetAttributeValue("Certificado", certificate);
            c.SetAttributeValue("Sello", signature);
            // This stamp has no SelloSAT attribute, which TimbreFiscalDigital 1.1 requires, and
            // SelloCFD just repeats the signature that was submitted.
            c.Add(new XElement(Cfdi + "Complemento", new XElement(Tfd + "TimbreFiscalDigital",
                new XAttribute(XNamespace.Xmlns + "tfd", Tfd.NamespaceName),
                new XAttribute("Version", "1.1"), new XAttribute("UUID", uuid),
                new XAttribute("FechaTimbrado", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")),
                new XAttribute("RfcProvCertif", "SPR190613I52"), new XAttribute("SelloCFD", signature),
                new XAttribute("NoCertificadoSAT", "30001000000500003456"))));
            var xmlBytes = Encoding.UTF8.GetBytes(doc.Declaration + doc.Root.ToString(SaveOptions.DisableFormatting));

            var receptor = c.Element(Cfdi + "Receptor");
            var inv = new Invoice
            {
                Uuid = uuid,
                ClientName = (string)receptor?.Attribute("Nombre") ?? "",
                Currency = (string)c.Attribute("Moneda") ?? "MXN",
                Total = Pricing.Num((string)c.Attribute("Total")),
            };
            lock (Gate)
            {
                inv.Id = ++_nextInvoice;
                inv.XmlFileId = ++_nextFile;
                Files[inv.XmlFileId] = new StoredFile { ContentType = "text/xml; charset=utf-8", Bytes = xmlBytes };
                inv.PdfFileId = ++_nextFile;
                Files[inv.PdfFileId] = new StoredFile { ContentType = "application/pdf", Bytes = InvoicePdf(c, uuid) };
                Invoices[inv.Id] = inv;
            }

            var files = Program.BaseUrl + "/listo/api/files/";
            return Reply.Json(new JObject
            {
                ["status"] = "success",
                ["invoice"] = new JObject
                {
                    ["id"] = inv.Id,
                    ["client_name"] = inv.ClientName,
                    ["currency"] = inv.Currency,
                    ["total"] = inv.Total,
                    ["pdf"] = new JObject { ["url"] = files + inv.PdfFileId, ["filename"] = uuid + ".pdf" },
                    ["xml"] = new JObject { ["url"] = files + inv.XmlFileId, ["filename"] = uuid + ".xml" },
                    ["invoice_id"] = inv.Id,
                    ["cfdi_payment_receipt_id"] = null,
                    ["withholding_id"] = null,
                },
            });
        }

        /// <summary>A printable representation of the stamped CFDI.</summary>
        static byte[] InvoicePdf(XElement c, string uuid)
        {
            using (var ms = new MemoryStream())
            {
                var doc = new Document(PageSize.Letter, 40, 40, 40, 40);
                PdfWriter.GetInstance(doc, ms);
                doc.Open();
                var big = FontFactory.GetFont(FontFactory.HELVETICA_BOLD, 14);
                var small = FontFactory.GetFont(FontFactory.HELVETICA, 9);
                var emisor = c.Element(Cfdi + "Emisor");
                var receptor = c.Element(Cfdi + "Receptor");
                doc.Add(new Paragraph("Factura " + (string)c.Attribute("Serie") + "-" + (string)c.Attribute("Folio"), big));
                doc.Add(new Paragraph("UUID: " + uuid, small));
                doc.Add(new Paragraph("Emisor: " + (string)emisor?.Attribute("Rfc") + " " + (string)emisor?.Attribute("Nombre"), small));
                doc.Add(new Paragraph("Receptor: " + (string)receptor?.Attribute("Rfc") + " " + (string)receptor?.Attribute("Nombre") + "  Uso " + (string)receptor?.Attribute("UsoCFDI"), small));
                doc.Add(new Paragraph("Fecha: " + (string)c.Attribute("Fecha") + "  Forma de pago " + (string)c.Attribute("FormaPago") + "  Metodo " + (string)c.Attribute("MetodoPago"), small));
                foreach (var k in c.Element(Cfdi + "Conceptos")?.Elements(Cfdi + "Concepto") ?? Enumerable.Empty<XElement>())
                    doc.Add(new Paragraph((string)k.Attribute("Cantidad") + " x " + (string)k.Attribute("Descripcion") + "  " + (string)k.Attribute("ValorUnitario") + " = " + (string)k.Attribute("Importe"), small));
                doc.Add(new Paragraph("Subtotal: " + (string)c.Attribute("SubTotal") + "   IVA: " + ((string)c.Element(Cfdi + "Impuestos")?.Attribute("TotalImpuestosTrasladados") ?? "0.00") + "   Total: " + (string)c.Attribute("Total") + " " + (string)c.Attribute("Moneda"), big));
                doc.Close();
                return ms.ToArray();
            }
        }

        // ---- export, files, cancellation, e-mail ----------------------------------------------------------

        static Invoice Find(string id)
        {
            lock (Gate) return int.TryParse(id, out var n) && Invoices.TryGetValue(n, out var inv) ? inv : null;
        }

        Reply ExportJson(Req q)
        {
            if (!Authorized(q)) return NoAuth();
            var results = new JArray();
            foreach (var id in (q.Query["ids"] ?? "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
            {
                var inv = Find(id.Trim());
                if (inv == null) continue;
                results.Add(new JObject
                {
                    ["id"] = inv.Id, ["uuid"] = inv.Uuid, ["status"] = inv.Status, ["client_name"] = inv.ClientName,
                    ["total"] = inv.Total, ["pdf_file_ids"] = new JArray(inv.PdfFileId), ["xml_file_ids"] = new JArray(inv.XmlFileId),
                });
            }
            return Reply.Json(new JObject { ["count"] = results.Count, ["next"] = null, ["previous"] = null, ["results"] = results });
        }

        Reply File(Req q)
        {
            if (!Authorized(q)) return NoAuth();
            StoredFile f = null;
            lock (Gate) if (int.TryParse(q.Route["id"], out var n)) Files.TryGetValue(n, out f);
            return f == null ? Detail(404, "No encontrado.") : new Reply { ContentType = f.ContentType, Bytes = f.Bytes };
        }

        Reply Cancel(Req q)
        {
            if (!Authorized(q)) return NoAuth();
            var inv = Find(q.Route["id"]);
            if (inv == null) return Detail(404, "No encontrado.");
            var request = q.Json() as JObject ?? new JObject();
            var motive = ((string)request["motive"] ?? "").Trim();
            if (!Regex.IsMatch(motive, "^0[1-4]$")) return Detail(400, "motive invalido (01, 02, 03 o 04)");
            if (motive == "01" && string.IsNullOrWhiteSpace((string)request["substitution"]))
                return Detail(400, "El motivo 01 requiere el UUID que sustituye (substitution)");
            lock (Gate)
            {
                if (inv.Cancellation != null)
                    return Reply.Json(new JObject { ["code"] = 202, ["message"] = "La cancelacion ya fue solicitada.", ["uuid"] = inv.Uuid }, 202);
                inv.Cancellation = request;
                inv.Status = "PRE_CANCELADA";
            }
            return Reply.Json(new JObject { ["code"] = 201, ["message"] = "Solicitud de cancelacion recibida.", ["uuid"] = inv.Uuid }, 201);
        }

        Reply SendByEmail(Req q)
        {
            if (!Authorized(q)) return NoAuth();
            var inv = Find(q.Route["id"]);
            if (inv == null) return Detail(404, "No encontrado.");
            var emails = (q.Json()?["emails"] as JArray)?.Select(e => ((string)e ?? "").Trim()).Where(e => e.Length > 0).ToList() ?? new List<string>();
            if (emails.Count == 0 || emails.Any(e => !Regex.IsMatch(e, @"^[^@\s]+@[^@\s]+\.[^@\s]+$")))
                return Detail(400, "emails invalido");
            // No mail is sent: the addresses are only appended to MailedTo, so repeated calls keep
            // adding the same addresses.
            lock (Gate) inv.MailedTo.AddRange(emails);
            return Reply.Json(new JObject { ["id"] = inv.Id, ["uuid"] = inv.Uuid, ["sent_to"] = new JArray(emails) });
        }
    }
}
