// Stand-in for the PdfiumViewer library, which the package registry does not serve: it loads a PDF
// file and prints one page for each page of the document on System.Drawing.Printing. It does not
// render the PDF, so the printed pages stay blank.
using System;
using System.Drawing.Printing;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;

namespace PdfiumViewer
{
    public enum PdfPrintMode { CutMargin }

    public interface IPdfDocument : IDisposable
    {
        PrintDocument CreatePrintDocument(PdfPrintMode printMode);
    }

    public class PdfDocument : IPdfDocument
    {
        private readonly int pages;

        private PdfDocument(int pages) { this.pages = pages; }

        /// <summary>Throws on a missing file or one that is not a PDF.</summary>
        public static PdfDocument Load(string path)
        {
            string text = Encoding.ASCII.GetString(File.ReadAllBytes(path));
            if (!text.StartsWith("%PDF-"))
                throw new InvalidDataException("El archivo no es un documento PDF: " + path);
            return new PdfDocument(Math.Max(1, Regex.Matches(text, @"/Type\s*/Page(?!s)").Count));
        }

        public PrintDocument CreatePrintDocument() { return CreatePrintDocument(PdfPrintMode.CutMargin); }

        public PrintDocument CreatePrintDocument(PdfPrintMode printMode)
        {
            int printed = 0;
            var doc = new PrintDocument();
            doc.BeginPrint += (s, e) => printed = 0;
            doc.PrintPage += (s, e) => e.HasMorePages = ++printed < pages;
            return doc;
        }

        public void Dispose() { }
    }
}
