// Stand-in for PdfPrintingNet (the commercial PdfPrint component, not served by any registry).
// Printing a PDF is a device: Print copies the PDF into the print folder, named by the
// environment variable MERCHANT_PRINT_DIR (default: <current directory>/print), as
// "<printer>_<yyyyMMdd-HHmmss-fff>_<original file name>", and returns the printed status.
// The licence arguments of the constructor are taken and ignored; they unlock nothing.
using System;
using System.IO;
using System.Linq;

namespace PdfPrintingNet
{
    public class PdfPrint
    {
        public enum ScaleTypes { Normal, Fit, FitToPage }

        // The callers test for Ok (also spelled OK) or Printed; both mean the job went out.
        public enum Status { Ok = 0, Printed = Ok }

        public PdfPrint(string company, string key) { }

        public string PrinterName { get; set; }
        public short Copies { get; set; } = 1;
        public bool IsLandscape { get; set; }
        public string Pages { get; set; }
        public ScaleTypes Scale { get; set; }
        public bool IsContentCentered { get; set; }

        public Status Print(string path)
        {
            string dir = Environment.GetEnvironmentVariable("MERCHANT_PRINT_DIR");
            if (string.IsNullOrEmpty(dir))
                dir = Path.Combine(Environment.CurrentDirectory, "print");
            Directory.CreateDirectory(dir);

            string printer = string.IsNullOrEmpty(PrinterName) ? "default" : PrinterName;
            foreach (char c in Path.GetInvalidFileNameChars().Concat(new[] { '\\' }))
                printer = printer.Replace(c, '_');
            // The callers pass Windows paths (C:\MerchantExport\...); the name is what follows the last separator.
            string original = path.Substring(path.LastIndexOfAny(new[] { '\\', '/' }) + 1);
            string name = printer + "_" + DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + "_" + original;
            File.Copy(path, Path.Combine(dir, name), true);
            return Status.Printed;
        }
    }
}
