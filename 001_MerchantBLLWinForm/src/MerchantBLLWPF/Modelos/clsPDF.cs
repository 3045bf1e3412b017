using System;
using System.IO;
using iTextSharp.text;
using iTextSharp.text.pdf;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>Label PDFs (base64): the packer's line stamped on them, and the cuts of a carrier's label out of its sheet.</summary>
    public class clsPDF
    {
        /// <summary>The file the label printers (ModelWarehouse._printLabel_*) read for an order.</summary>
        public static string LabelFile(object orderNumber) => Path.Combine(Path.GetTempPath(), "MerchantLabels", orderNumber + ".pdf");

        /// <summary>
        /// Stamps "order | SKU x qty | carrier | reference" along the foot of the label's first page, writes the result to the
        /// order's label file for printing and returns it as base64; "0" when the label is not a PDF.
        /// </summary>
        public string Base64Converter(string labelData, int orderNumber, int k, string varSKU, object q, string varCarrier, int varCustomerId, string varRecipientName)
        {
            byte[] pdf;
            try { pdf = Convert.FromBase64String(labelData ?? ""); } catch (FormatException) { return "0"; }
            if (pdf.Length < 5) return "0";
            var ms = new MemoryStream();
            var reader = new PdfReader(pdf);
            var stamper = new PdfStamper(reader, ms);
            var size = reader.GetPageSizeWithRotation(1);
            var cb = stamper.GetOverContent(1);
            var text = orderNumber + " | " + varSKU + " x" + q + " | " + varCarrier + " | " + varRecipientName;
            var font = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.WINANSI, false);
            float fontSize = Math.Min(8f, (size.Width - 8) / Math.Max(1f, font.GetWidthPoint(text, 1)));
            cb.SetColorFill(BaseColor.White);
            cb.Rectangle(0, 0, size.Width, fontSize + 4);
            cb.Fill();
            cb.SetColorFill(BaseColor.Black);
            cb.BeginText();
            cb.SetFontAndSize(font, fontSize);
            cb.ShowTextAligned(Element.ALIGN_LEFT, text, 4, 3, 0);
            cb.EndText();
            stamper.Close();
            reader.Close();
            var bytes = ms.ToArray();
            Directory.CreateDirectory(Path.GetDirectoryName(LabelFile(orderNumber)));
            File.WriteAllBytes(LabelFile(orderNumber), bytes);
            return Convert.ToBase64String(bytes);
        }

        /// <summary>
        /// Cuts the region (fractions of the page: left, bottom, right, top) out of every page of a carrier sheet, each cut its
        /// own page, turned a quarter when rotate is set. Pages already label-sized (4x6 in or smaller) are kept as they are.
        /// </summary>
        internal static string Cut(string labelData, float l, float b, float r, float t, bool rotate, int parts = 1)
        {
            byte[] pdf;
            try { pdf = Convert.FromBase64String(labelData ?? ""); } catch (FormatException) { return "0"; }
            if (pdf.Length < 5) return "0";
            var reader = new PdfReader(pdf);
            var ms = new MemoryStream();
            var doc = new Document();
            var writer = PdfWriter.GetInstance(doc, ms);
            for (int p = 1; p <= reader.NumberOfPages; p++)
            {
                var page = writer.GetImportedPage(reader, p);
                float w = reader.GetPageSize(p).Width, h = reader.GetPageSize(p).Height;
                bool sheet = Math.Max(w, h) > 440 || Math.Min(w, h) > 300;
                for (int i = 0; i < (sheet ? parts : 1); i++)
                {
                    // with parts > 1 the region is split in equal strips from the top, one label each
                    float pt = sheet ? t - (t - b) * i / parts : 1, pb = sheet ? t - (t - b) * (i + 1) / parts : 0;
                    float pl = sheet ? l : 0, pr = sheet ? r : 1, rw = w * (pr - pl), rh = h * (pt - pb);
                    bool turn = sheet && rotate;
                    doc.SetPageSize(turn ? new Rectangle(rh, rw) : new Rectangle(rw, rh));
                    if (doc.IsOpen()) doc.NewPage(); else doc.Open();
                    if (turn) writer.DirectContent.AddTemplate(page, 0, -1, 1, 0, -pb * h, rw + pl * w);
                    else writer.DirectContent.AddTemplate(page, 1, 0, 0, 1, -pl * w, -pb * h);
                }
            }
            doc.Close();
            reader.Close();
            return Convert.ToBase64String(ms.ToArray());
        }
    }
}
