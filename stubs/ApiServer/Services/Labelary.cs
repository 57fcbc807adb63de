// Stand-in for the Labelary ZPL rendering web service (replaces api.labelary.com
// /v1/printers/{dpmm}/labels/{width}x{height}/{index}/) for MerchantUltimate ModelMain.vb _ZplToPdfBase64.
// It renders the ZPL it is sent into a PDF: each ^FD field at its ^FO position, ^BC fields as
// Code 128 barcodes (text and barcodes only; no graphics).
//
// Settings that point here:
//   m_configuration ENDPOINT_LABELARY -> http://127.0.0.1:8089/labelary/v1/printers/8dpmm/labels/4x6/0/
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using iTextSharp.text;
using iTextSharp.text.pdf;

namespace ApiServer.Services
{
    public sealed class Labelary : IService
    {
        public void Register(Router r)
        {
            r.Post("/labelary/v1/printers/{dpmm}/labels/{size}/{index}", Render);
            r.Post("/labelary/v1/printers/{dpmm}/labels/{size}", Render);
        }

        Reply Render(Req q)
        {
            var dpmmMatch = Regex.Match(q.Route["dpmm"], @"^(6|8|12|24)dpmm$");
            var sizeMatch = Regex.Match(q.Route["size"], @"^(\d+(\.\d+)?)x(\d+(\.\d+)?)$");
            if (!dpmmMatch.Success) return Reply.Text("ERROR: Invalid density", 400);
            if (!sizeMatch.Success) return Reply.Text("ERROR: Invalid label size", 400);
            var dpmm = int.Parse(dpmmMatch.Groups[1].Value);
            var widthIn = double.Parse(sizeMatch.Groups[1].Value, CultureInfo.InvariantCulture);
            var heightIn = double.Parse(sizeMatch.Groups[3].Value, CultureInfo.InvariantCulture);

            var zpl = q.Body;
            if (zpl.TrimStart().StartsWith("file=")) zpl = q.Form()["file"];
            var labels = Regex.Matches(zpl ?? "", @"\^XA(.*?)\^XZ", RegexOptions.Singleline).Cast<Match>().Select(m => m.Groups[1].Value).ToList();
            if (labels.Count == 0) return Reply.Text("ERROR: No labels found (^XA ... ^XZ)", 400);
            if (q.Route.TryGetValue("index", out var ix))
            {
                if (!int.TryParse(ix, out var i) || i < 0 || i >= labels.Count) return Reply.Text("ERROR: Label index out of range", 404);
                labels = new List<string> { labels[i] };
            }

            var pageW = (float)(widthIn * 72);
            var pageH = (float)(heightIn * 72);
            float Pt(double dots) => (float)(dots / dpmm / 25.4 * 72);
            using (var ms = new MemoryStream())
            {
                var doc = new Document(new Rectangle(pageW, pageH), 0, 0, 0, 0);
                var writer = PdfWriter.GetInstance(doc, ms);
                doc.Open();
                var cb = writer.DirectContent;
                var font = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, false);
                bool first = true;
                foreach (var label in labels)
                {
                    if (!first) doc.NewPage();
                    first = false;
                    double x = 0, y = 0, fontH = 30, barH = 100;
                    bool barcode = false;
                    foreach (var cmd in label.Split('^').Where(c => c.Length >= 2))
                    {
                        var code = cmd.Substring(0, 2).ToUpperInvariant();
                        var args = cmd.Substring(2);
                        var parts = args.Split(',');
                        switch (code)
                        {
                            // ^FT is placed here exactly like ^FO, from the field's top-left
                            // corner, while in ZPL, and so in Labelary, ^FT gives the origin at
                            // the text baseline.
                            case "FO":
                            case "FT":
                                x = Pricing.Num(parts[0]);
                                y = parts.Length > 1 ? Pricing.Num(parts[1]) : 0;
                                break;
                            case "A0":
                            case "AD":
                            case "AF":
                                if (parts.Length > 1 && Pricing.Num(parts[1]) > 0) fontH = Pricing.Num(parts[1]);
                                break;
                            case "BC":
                                barcode = true;
                                if (parts.Length > 1 && Pricing.Num(parts[1]) > 0) barH = Pricing.Num(parts[1]);
                                break;
                            case "FD":
                                var text = args;
                                if (barcode)
                                {
                                    // Font = null leaves out the human-readable line that ZPL ^BC
                                    // prints under the bars by default.
                                    var bc = new Barcode128 { Code = text.StartsWith(">;") ? text.Substring(2) : text, BarHeight = Pt(barH), Font = null };
                                    var tpl = bc.CreateTemplateWithBarcode(cb, null, null);
                                    cb.AddTemplate(tpl, Pt(x), pageH - Pt(y) - tpl.Height);
                                }
                                else
                                {
                                    cb.BeginText();
                                    // Every font command is drawn in Helvetica at its height,
                                    // where Labelary renders the ZPL printer fonts.
                                    cb.SetFontAndSize(font, Math.Max(4, Pt(fontH)));
                                    cb.SetTextMatrix(Pt(x), pageH - Pt(y) - Pt(fontH));
                                    cb.ShowText(text);
                                    cb.EndText();
                                }
                                break;
                            case "FS":
                                barcode = false;
                                break;
                        }
                    }
                }
                doc.Close();
                // The answer is always PDF, while Labelary answers with PNG unless the Accept
                // header asks for application/pdf; this stub reads no Accept header.
                return Reply.Pdf(ms.ToArray());
            }
        }
    }
}
