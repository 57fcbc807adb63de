// Stand-in for BinaryKits.Zpl (the ZPL label viewer: BinaryKits.Zpl.Viewer and its label model),
// which no registry serves here. It keeps the namespaces and the members the program calls.
// ZplAnalyzer reads the text fields of a ZPL label (^FD data with its ^FO/^FT position, ^A/^CF
// font height, ^FH hex escapes and ^LH label home), one LabelInfo per ^XA...^XZ; ZplElementDrawer
// writes a real PDF page of the label's size carrying those texts at their places, through
// iTextSharp.LGPLv2.Core. Barcodes and graphics are not drawn; a barcode's data is written as text.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;
using BinaryKits.Zpl.Label.Elements;
using BinaryKits.Zpl.Viewer.ElementDrawers;
using BinaryKits.Zpl.Viewer.Models;
using iTextSharp.text;
using iTextSharp.text.pdf;

namespace BinaryKits.Zpl.Label.Elements
{
    public abstract class ZplElementBase { }

    // A field's text; the position and the font height are in printer dots.
    public class ZplTextField : ZplElementBase
    {
        public ZplTextField(string text, int positionX, int positionY, int fontHeight, bool baseline)
        {
            Text = text;
            PositionX = positionX;
            PositionY = positionY;
            FontHeight = fontHeight;
            Baseline = baseline;
        }

        public string Text { get; }
        public int PositionX { get; }
        public int PositionY { get; }
        public int FontHeight { get; }
        // True for ^FT (the position is the text's baseline), false for ^FO (its top left corner).
        public bool Baseline { get; }
    }
}

namespace BinaryKits.Zpl.Viewer.ElementDrawers
{
    public class DrawerOptions
    {
        public bool PdfOutput { get; set; }
        public int RenderQuality { get; set; }
    }
}

namespace BinaryKits.Zpl.Viewer.Models
{
    public class AnalyzeInfo
    {
        public List<LabelInfo> LabelInfos { get; } = new List<LabelInfo>();
    }

    public class LabelInfo
    {
        public ZplElementBase[] ZplElements { get; set; }
    }
}

namespace BinaryKits.Zpl.Viewer
{
    public interface IPrinterStorage { }

    public class PrinterStorage : IPrinterStorage { }

    public class ZplAnalyzer
    {
        // ZPL's own default font (A) is 9 dots high.
        private const int DefaultFontHeight = 9;

        public ZplAnalyzer(IPrinterStorage printerStorage, object formatMerger = null) { }

        public AnalyzeInfo Analyze(string zplData)
        {
            var info = new AnalyzeInfo();
            List<ZplElementBase> elements = null;
            int homeX = 0, homeY = 0, x = 0, y = 0, fontHeight = DefaultFontHeight, defaultHeight = DefaultFontHeight;
            bool baseline = false;
            char? hexIndicator = null;

            foreach (var (prefix, command) in Commands(zplData))
            {
                if (prefix != '^' || command.Length == 0) continue;
                string code = command.Length >= 2 ? command.Substring(0, 2).ToUpperInvariant() : command.ToUpperInvariant();
                string args = command.Length >= 2 ? command.Substring(2) : "";

                if (code == "XA")
                {
                    elements = new List<ZplElementBase>();
                    homeX = homeY = x = y = 0;
                    fontHeight = defaultHeight = DefaultFontHeight;
                }
                else if (code == "XZ" && elements != null)
                {
                    info.LabelInfos.Add(new LabelInfo { ZplElements = elements.ToArray() });
                    elements = null;
                }
                else if (code == "LH")
                {
                    homeX = Number(args, 0, 0);
                    homeY = Number(args, 1, 0);
                }
                else if (code == "FO" || code == "FT")
                {
                    x = homeX + Number(args, 0, 0);
                    y = homeY + Number(args, 1, 0);
                    baseline = code == "FT";
                }
                else if (code == "CF")
                {
                    // ^CFf,h,w: the default font for the fields that follow.
                    defaultHeight = Number(args, 1, defaultHeight);
                    fontHeight = defaultHeight;
                }
                else if (code[0] == 'A')
                {
                    // ^Afo,h,w (font f, orientation o): the font of the next field.
                    fontHeight = Number(args, 1, defaultHeight);
                }
                else if (code == "FH")
                {
                    hexIndicator = args.Length > 0 ? args[0] : '_';
                }
                else if (code == "FD" && elements != null)
                {
                    elements.Add(new ZplTextField(Decode(args.TrimEnd('\r', '\n'), hexIndicator), x, y, fontHeight, baseline));
                }
                else if (code == "FS")
                {
                    hexIndicator = null;
                    fontHeight = defaultHeight;
                }
            }
            return info;
        }

        // Splits ZPL into commands (prefix ^ or ~ and what follows up to the next prefix). Field
        // data (^FD) runs to the next ^, so a ~ inside it stays text.
        private static IEnumerable<(char, string)> Commands(string zpl)
        {
            int i = 0;
            while (i < zpl.Length)
            {
                if (zpl[i] != '^' && zpl[i] != '~') { i++; continue; }
                char prefix = zpl[i];
                bool fieldData = prefix == '^' && i + 2 < zpl.Length && string.Compare(zpl, i + 1, "FD", 0, 2, StringComparison.OrdinalIgnoreCase) == 0;
                int end = i + 1;
                while (end < zpl.Length && zpl[end] != '^' && (fieldData || zpl[end] != '~')) end++;
                string command = zpl.Substring(i + 1, end - i - 1);
                yield return (prefix, fieldData ? command : command.Trim());
                i = end;
            }
        }

        private static int Number(string args, int index, int fallback)
        {
            string[] parts = args.Split(',');
            if (index < parts.Length && double.TryParse(parts[index].Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out double value))
                return (int)value;
            return fallback;
        }

        // With ^FH, indicator + two hex digits stand for one byte (UTF-8 text).
        private static string Decode(string data, char? hexIndicator)
        {
            if (hexIndicator == null) return data;
            var bytes = new List<byte>();
            for (int i = 0; i < data.Length; i++)
            {
                if (data[i] == hexIndicator && i + 2 < data.Length &&
                    byte.TryParse(data.Substring(i + 1, 2), NumberStyles.HexNumber, CultureInfo.InvariantCulture, out byte b))
                {
                    bytes.Add(b);
                    i += 2;
                }
                else
                {
                    bytes.AddRange(Encoding.UTF8.GetBytes(data[i].ToString()));
                }
            }
            return Encoding.UTF8.GetString(bytes.ToArray());
        }
    }

    public class ZplElementDrawer
    {
        public ZplElementDrawer(IPrinterStorage printerStorage, DrawerOptions drawerOptions = null) { }

        // One PDF page of labelWidth x labelHeight millimetres; printDensityDpmm printer dots make
        // one millimetre.
        public byte[] DrawPdf(IEnumerable<ZplElementBase> elements, double labelWidth = 101.6, double labelHeight = 152.4, int printDensityDpmm = 8)
        {
            float pointsPerDot = (float)(72.0 / 25.4 / printDensityDpmm);
            float pageWidth = (float)(labelWidth * 72.0 / 25.4);
            float pageHeight = (float)(labelHeight * 72.0 / 25.4);

            using (var stream = new MemoryStream())
            {
                var document = new Document(new Rectangle(pageWidth, pageHeight), 0, 0, 0, 0);
                var writer = PdfWriter.GetInstance(document, stream);
                document.Open();
                writer.PageEmpty = false;
                var content = writer.DirectContent;
                var font = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED);
                content.BeginText();
                foreach (var element in elements)
                {
                    if (!(element is ZplTextField field)) continue;
                    float size = Math.Max(field.FontHeight * pointsPerDot, 1f);
                    float x = field.PositionX * pointsPerDot;
                    // ZPL measures down from the top edge; PDF up from the bottom. A ^FO field's
                    // baseline sits about 80% of the font height below its top.
                    float top = field.PositionY * pointsPerDot;
                    float y = pageHeight - (field.Baseline ? top : top + size * 0.8f);
                    content.SetFontAndSize(font, size);
                    content.SetTextMatrix(x, y);
                    content.ShowText(field.Text);
                }
                content.EndText();
                document.Close();
                return stream.ToArray();
            }
        }
    }
}
