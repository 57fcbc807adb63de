''' <summary>
''' STAND-IN for raw printing to a label printer (a device): instead of sending the ZPL to the
''' Windows spooler, the text is written to the print folder that the PdfPrintingNet stand-in uses
''' ($MERCHANT_PRINT_DIR, default &lt;current directory&gt;/print) as &lt;printer&gt;-&lt;time&gt;.zpl,
''' so what would have been printed can be read back.
''' </summary>
Public Class RAWPOSPrinter
    Public Shared Function SendStringToPrinter(szPrinterName As String, szString As String) As Boolean
        Try
            Dim print_dir As String = Environment.GetEnvironmentVariable("MERCHANT_PRINT_DIR")
            If String.IsNullOrEmpty(print_dir) Then
                print_dir = System.IO.Path.Combine(Environment.CurrentDirectory, "print")
            End If
            System.IO.Directory.CreateDirectory(print_dir)

            Dim printer As String = If(String.IsNullOrEmpty(szPrinterName), "default", szPrinterName)
            For Each c As Char In System.IO.Path.GetInvalidFileNameChars().Concat({"\"c})
                printer = printer.Replace(c, "_"c)
            Next
            Dim file_name As String = printer & "-" & Date.Now.ToString("yyyyMMdd-HHmmss-fff") & ".zpl"
            System.IO.File.WriteAllText(System.IO.Path.Combine(print_dir, file_name), szString)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
