// Stand-in for the outside web services (stubs/ApiServer): the shipping labels it hands out — a PDF
// (written with iTextSharp.LGPLv2.Core) or ZPL text — each carrying the carrier, the tracking number
// (as text and as a Code 128 barcode) and the addresses taken from the request.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using iTextSharp.text;
using iTextSharp.text.pdf;

namespace ApiServer
{
    public sealed class LabelInfo
    {
        public string Carrier;
        public string Tracking;
        public string Service;
        public string From;
        public string FromZip;
        public string To;
        public string ToZip;
        public string Reference;
        public double WeightKg;
        /// <summary>Extra lines printed under the addresses.</summary>
        public List<string> Lines = new List<string>();

        public static LabelInfo Of(Shipment s) => new LabelInfo
        {
            Carrier = s.Carrier, Tracking = s.Tracking, Service = s.Service, From = s.Sender, FromZip = s.FromZip,
            To = s.Recipient, ToZip = s.ToZip, Reference = s.Reference, WeightKg = s.WeightKg,
        };
    }

    public static class Labels
    {
        const float MmToPt = 72f / 25.4f;

        /// <summary>A PDF with one page per label (102 × 153 mm by default).</summary>
        public static byte[] Pdf(IEnumerable<LabelInfo> labels, float widthMm = 102, float heightMm = 153)
        {
            using (var ms = new MemoryStream())
            {
                var doc = new Document(new Rectangle(widthMm * MmToPt, heightMm * MmToPt), 14, 14, 14, 14);
                var writer = PdfWriter.GetInstance(doc, ms);
                doc.Open();
                var big = FontFactory.GetFont(FontFactory.HELVETICA_BOLD, 18);
                var mid = FontFactory.GetFont(FontFactory.HELVETICA_BOLD, 11);
                var small = FontFactory.GetFont(FontFactory.HELVETICA, 9);
                bool first = true;
                foreach (var l in labels)
                {
                    if (!first) doc.NewPage();
                    first = false;
                    doc.Add(new Paragraph(l.Carrier ?? "", big));
                    if (!string.IsNullOrEmpty(l.Service)) doc.Add(new Paragraph("Servicio: " + l.Service, small));
                    doc.Add(new Paragraph("Guia: " + l.Tracking, mid));
                    var bc = new Barcode128 { Code = l.Tracking, BarHeight = 50, Font = null };
                    var img = bc.CreateImageWithBarcode(writer.DirectContent, null, null);
                    img.ScaleToFit(widthMm * MmToPt - 28, 60);
                    doc.Add(img);
                    doc.Add(new Paragraph("De: " + l.From + "  CP " + l.FromZip, small));
                    doc.Add(new Paragraph("Para: " + l.To + "  CP " + l.ToZip, small));
                    if (!string.IsNullOrEmpty(l.Reference)) doc.Add(new Paragraph("Referencia: " + l.Reference, small));
                    if (l.WeightKg > 0) doc.Add(new Paragraph("Peso: " + l.WeightKg.ToString("0.##", System.Globalization.CultureInfo.InvariantCulture) + " kg", small));
                    foreach (var line in l.Lines) doc.Add(new Paragraph(line, small));
                    doc.Add(new Paragraph("Fecha: " + DateTime.Now.ToString("yyyy-MM-dd HH:mm"), small));
                }
                doc.Close();
                return ms.ToArray();
            }
        }

        public static byte[] Pdf(LabelInfo label, float widthMm = 102, float heightMm = 153) =>
            Pdf(new[] { label }, widthMm, heightMm);

        /// <summary>One ZPL label (^XA … ^XZ). The tracking number is the first field that holds only
        /// digits, in the barcode, as the clients' regular expressions expect.</summary>
        public static string Zpl(LabelInfo l)
        {
            var sb = new StringBuilder();
            sb.Append("^XA^CI28^PW812^LL1218");
            sb.Append("^FO40,30^A0N,50,50^FD").Append(Field(l.Carrier)).Append("^FS");
            if (!string.IsNullOrEmpty(l.Service)) sb.Append("^FO40,95^A0N,30,30^FDServicio: ").Append(Field(l.Service)).Append("^FS");
            sb.Append("^FO40,150^BY3^BCN,160,N,N,N^FD").Append(Field(l.Tracking)).Append("^FS");
            sb.Append("^FO40,330^A0N,45,45^FDGuia ").Append(Field(l.Tracking)).Append("^FS");
            sb.Append("^FO40,410^A0N,28,28^FDDe: ").Append(Field(l.From)).Append(" CP ").Append(Field(l.FromZip)).Append("^FS");
            sb.Append("^FO40,460^A0N,28,28^FDPara: ").Append(Field(l.To)).Append(" CP ").Append(Field(l.ToZip)).Append("^FS");
            int y = 510;
            if (!string.IsNullOrEmpty(l.Reference)) { sb.Append($"^FO40,{y}^A0N,28,28^FDReferencia: ").Append(Field(l.Reference)).Append("^FS"); y += 50; }
            foreach (var line in l.Lines) { sb.Append($"^FO40,{y}^A0N,28,28^FD").Append(Field(line)).Append("^FS"); y += 50; }
            sb.Append("^XZ");
            return sb.ToString();
        }

        /// <summary>Field data without the ZPL command characters.</summary>
        static string Field(string s) => (s ?? "").Replace("^", " ").Replace("~", " ").Replace("\r", " ").Replace("\n", " ");
    }
}
