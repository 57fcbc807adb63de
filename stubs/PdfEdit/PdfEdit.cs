// Stand-in for PdfEdit (a commercial PDF drawing library with a PDFsharp-like API, not served by
// any registry). It keeps the namespaces and the members the program calls and hands the real
// work on to PDFsharp 6.2.4 (MIT): new documents and pages, opening an existing PDF to modify it,
// drawing text, images and lines on its pages (System.Drawing points and colours, as the callers
// pass them) and saving it. SetLicenseInfo takes the licence arguments and ignores them.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Sharp = PdfSharp;

namespace PdfEdit
{
    public enum PageOrientation { Portrait, Landscape }

    public enum PageSize { Letter }
}

namespace PdfEdit.Pdf
{
    public class PdfDocument
    {
        internal readonly Sharp.Pdf.PdfDocument Inner;

        public PdfDocument() : this(new Sharp.Pdf.PdfDocument()) { }

        internal PdfDocument(Sharp.Pdf.PdfDocument inner) { Inner = inner; }

        public PdfPage AddPage() => new PdfPage(Inner.AddPage());

        public IEnumerable<PdfPage> Pages => Inner.Pages.Cast<Sharp.Pdf.PdfPage>().Select(p => new PdfPage(p)).ToList();

        public void SetLicenseInfo(string company, string key) { }

        public void Save(string path) => Inner.Save(path);
    }

    public class PdfPage
    {
        internal readonly Sharp.Pdf.PdfPage Inner;

        internal PdfPage(Sharp.Pdf.PdfPage inner) { Inner = inner; }

        public PageOrientation Orientation
        {
            get => Inner.Orientation == Sharp.PageOrientation.Landscape ? PageOrientation.Landscape : PageOrientation.Portrait;
            set => Inner.Orientation = value == PageOrientation.Landscape ? Sharp.PageOrientation.Landscape : Sharp.PageOrientation.Portrait;
        }

        public PageSize Size
        {
            get => PageSize.Letter;
            set
            {
                // PDFsharp 6 turns a page back to portrait when its size is set; here the size keeps
                // the orientation set before it (callers set Orientation, then Size).
                var orientation = Inner.Orientation;
                Inner.Size = Sharp.PageSize.Letter;
                Inner.Orientation = orientation;
            }
        }

        public Drawing.XUnit Width => new Drawing.XUnit(Inner.Width.Point);
    }
}

namespace PdfEdit.Pdf.IO
{
    public enum PdfDocumentOpenMode { Modify }

    public static class PdfReader
    {
        public static PdfDocument Open(string path, PdfDocumentOpenMode openMode) =>
            new PdfDocument(Sharp.Pdf.IO.PdfReader.Open(path, Sharp.Pdf.IO.PdfDocumentOpenMode.Modify));
    }
}

namespace PdfEdit.Drawing
{
    public struct XUnit
    {
        public XUnit(double point) { Point = point; }

        public double Point { get; }
    }

    public class XFont
    {
        internal readonly Sharp.Drawing.XFont Inner;

        public XFont(string familyName, double emSize)
        {
            FontFiles.Register();
            Inner = new Sharp.Drawing.XFont(familyName, emSize);
        }
    }

    public class XBrush
    {
        internal readonly Sharp.Drawing.XBrush Inner;

        internal XBrush(Sharp.Drawing.XBrush inner) { Inner = inner; }
    }

    public static class XBrushes
    {
        public static XBrush Black => new XBrush(Sharp.Drawing.XBrushes.Black);
    }

    public class XPen
    {
        internal readonly Sharp.Drawing.XPen Inner;

        public XPen(System.Drawing.Color color, double width)
        {
            Inner = new Sharp.Drawing.XPen(Sharp.Drawing.XColor.FromArgb(color.A, color.R, color.G, color.B), width);
        }
    }

    public class XImage
    {
        internal readonly Sharp.Drawing.XImage Inner;

        private XImage(Sharp.Drawing.XImage inner) { Inner = inner; }

        public static XImage FromFile(string path) => new XImage(Sharp.Drawing.XImage.FromFile(path));

        public void Dispose() => Inner.Dispose();
    }

    public class XGraphics : IDisposable
    {
        private readonly Sharp.Drawing.XGraphics inner;

        private XGraphics(Sharp.Drawing.XGraphics inner) { this.inner = inner; }

        public static XGraphics FromPdfPage(Pdf.PdfPage page) => new XGraphics(Sharp.Drawing.XGraphics.FromPdfPage(page.Inner));

        public void DrawString(string s, XFont font, XBrush brush, System.Drawing.Point point) =>
            inner.DrawString(s, font.Inner, brush.Inner, new Sharp.Drawing.XPoint(point.X, point.Y));

        public void DrawImage(XImage image, System.Drawing.Point point) =>
            inner.DrawImage(image.Inner, new Sharp.Drawing.XPoint(point.X, point.Y));

        public void DrawLine(XPen pen, System.Drawing.Point pt1, System.Drawing.Point pt2) =>
            inner.DrawLine(pen.Inner, new Sharp.Drawing.XPoint(pt1.X, pt1.Y), new Sharp.Drawing.XPoint(pt2.X, pt2.Y));

        public void Dispose() => inner.Dispose();
    }

    // PDFsharp's cross-platform build finds no fonts by itself off Windows: this resolver gives it
    // the machine's TrueType files. A family is matched by file name (spaces ignored, e.g.
    // "Arial" -> Arial.ttf); a family the machine lacks ("Arial", "Code 128" on Linux) falls back
    // to DejaVu Sans, else to the first font found.
    internal class FontFiles : Sharp.Fonts.IFontResolver
    {
        private static readonly object gate = new object();
        private static bool registered;
        private readonly List<string> files;

        private FontFiles(List<string> files) { this.files = files; }

        internal static void Register()
        {
            lock (gate)
            {
                if (registered) return;
                registered = true;
                if (Sharp.Fonts.GlobalFontSettings.FontResolver != null) return;
                var dirs = new[]
                {
                    Environment.GetFolderPath(Environment.SpecialFolder.Fonts),
                    "/usr/share/fonts", "/usr/local/share/fonts",
                    Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".fonts"),
                };
                var found = dirs.Where(d => d.Length > 0 && Directory.Exists(d))
                    .SelectMany(d => Directory.GetFiles(d, "*.*", SearchOption.AllDirectories))
                    .Where(f => f.EndsWith(".ttf", StringComparison.OrdinalIgnoreCase))
                    .OrderBy(f => f, StringComparer.Ordinal).ToList();
                Sharp.Fonts.GlobalFontSettings.FontResolver = new FontFiles(found);
            }
        }

        public Sharp.Fonts.FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic)
        {
            string key = familyName.Replace(" ", "");
            string file = files.FirstOrDefault(f => string.Equals(Path.GetFileNameWithoutExtension(f), key, StringComparison.OrdinalIgnoreCase))
                ?? files.FirstOrDefault(f => string.Equals(Path.GetFileName(f), "DejaVuSans.ttf", StringComparison.OrdinalIgnoreCase))
                ?? files.FirstOrDefault();
            if (file == null)
                throw new InvalidOperationException("No TrueType font found for '" + familyName + "'.");
            return new Sharp.Fonts.FontResolverInfo(file);
        }

        public byte[] GetFont(string faceName) => File.ReadAllBytes(faceName);
    }
}
