// Stands in for DevExpress (the PDF export engine): writes lines of text as a plain, valid PDF file
// (landscape A4 pages, the standard Courier font, WinAnsi text), as the PDF file format requires.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;

namespace DevExpress.Export
{
    internal static class PdfWriter
    {
        /// <summary>
        /// Unlike the DevExpress PDF export, which draws the view's cells with their fonts, colors
        /// and borders, this writes only plain lines of Courier text on landscape A4 pages. Nothing
        /// is wrapped or drawn, so a line wider than the page simply runs past its right edge.
        /// </summary>
        public static void Write(string path, IList<string> lines, double fontSize)
        {
            const double width = 842, height = 595, margin = 30;
            double lead = fontSize * 1.2;
            int perPage = Math.Max(1, (int)((height - 2 * margin) / lead));
            var pages = new List<string>();
            for (int i = 0; i < Math.Max(1, lines.Count); i += perPage)
            {
                var sb = new StringBuilder();
                sb.Append("BT /F1 ").Append(N(fontSize)).Append(" Tf ").Append(N(lead)).Append(" TL ")
                  .Append(N(margin)).Append(' ').Append(N(height - margin - fontSize)).Append(" Td\n");
                for (int j = i; j < Math.Min(lines.Count, i + perPage); j++) sb.Append('(').Append(Escape(lines[j])).Append(") Tj T*\n");
                sb.Append("ET");
                pages.Add(sb.ToString());
            }
            var enc = Encoding.GetEncoding(1252);
            var objects = new List<byte[]>();
            var kids = new StringBuilder();
            for (int p = 0; p < pages.Count; p++) kids.Append(4 + p * 2).Append(" 0 R ");
            objects.Add(enc.GetBytes("<< /Type /Catalog /Pages 2 0 R >>"));
            objects.Add(enc.GetBytes("<< /Type /Pages /Kids [" + kids + "] /Count " + pages.Count + " >>"));
            objects.Add(enc.GetBytes("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>"));
            for (int p = 0; p < pages.Count; p++)
            {
                objects.Add(enc.GetBytes("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " + N(width) + " " + N(height) + "] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (5 + p * 2) + " 0 R >>"));
                var content = enc.GetBytes(pages[p]);
                var head = enc.GetBytes("<< /Length " + content.Length + " >>\nstream\n");
                var tail = enc.GetBytes("\nendstream");
                var all = new byte[head.Length + content.Length + tail.Length];
                head.CopyTo(all, 0); content.CopyTo(all, head.Length); tail.CopyTo(all, head.Length + content.Length);
                objects.Add(all);
            }
            using (var fs = new FileStream(path, FileMode.Create, FileAccess.Write))
            {
                var offsets = new List<long>();
                Put(fs, enc, "%PDF-1.4\n");
                for (int o = 0; o < objects.Count; o++)
                {
                    offsets.Add(fs.Position);
                    Put(fs, enc, (o + 1) + " 0 obj\n");
                    fs.Write(objects[o], 0, objects[o].Length);
                    Put(fs, enc, "\nendobj\n");
                }
                long xref = fs.Position;
                var x = new StringBuilder();
                x.Append("xref\n0 ").Append(objects.Count + 1).Append("\n0000000000 65535 f \n");
                foreach (var off in offsets) x.Append(off.ToString("D10", CultureInfo.InvariantCulture)).Append(" 00000 n \n");
                x.Append("trailer\n<< /Size ").Append(objects.Count + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
                Put(fs, enc, x.ToString());
            }
        }

        static void Put(Stream s, Encoding enc, string text) { var b = enc.GetBytes(text); s.Write(b, 0, b.Length); }
        static string N(double d) { return d.ToString("0.##", CultureInfo.InvariantCulture); }
        static string Escape(string s) { return (s ?? "").Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)"); }
    }
}
