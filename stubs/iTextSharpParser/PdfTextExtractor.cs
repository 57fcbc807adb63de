// Stand-in for the text parser of iTextSharp 5 (namespace iTextSharp.text.pdf.parser), which
// iTextSharp.LGPLv2.Core (a port of iTextSharp 4) lacks and no registry serves. It keeps the
// members the program calls: PdfTextExtractor.GetTextFromPage(reader, page, strategy) with a
// SimpleTextExtractionStrategy. The text is really read from the page, by PdfPig 0.1.16
// (Apache-2.0), from the bytes of the PDF that the iTextSharp PdfReader was opened on.
using UglyToad.PdfPig.Content;
using UglyToad.PdfPig.DocumentLayoutAnalysis.TextExtractor;

namespace iTextSharp.text.pdf.parser
{
    public interface ITextExtractionStrategy
    {
        string GetResultantText();
    }

    // The page's text in the order the page draws it, with a new line where a line ends and a
    // space where words stand apart.
    public class SimpleTextExtractionStrategy : ITextExtractionStrategy
    {
        private string text = "";

        internal void RenderPage(Page page) => text = ContentOrderTextExtractor.GetText(page);

        public string GetResultantText() => text;
    }

    public static class PdfTextExtractor
    {
        public static string GetTextFromPage(PdfReader reader, int pageNumber, ITextExtractionStrategy strategy)
        {
            // The reader keeps the PDF it was opened on; read it whole, leaving the reader where it was.
            var file = reader.SafeFile;
            file.ReOpen();
            int position = file.FilePointer;
            file.Seek(0);
            var bytes = new byte[file.Length];
            file.ReadFully(bytes);
            file.Seek(position);

            using (var document = UglyToad.PdfPig.PdfDocument.Open(bytes))
            {
                ((SimpleTextExtractionStrategy)strategy).RenderPage(document.GetPage(pageNumber));
            }
            return strategy.GetResultantText();
        }
    }
}
