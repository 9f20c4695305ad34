// Stand-in for the exports of DevExpress.XtraPivotGrid.PivotGridControl: HTML, CSV, text, RTF, XLS (XML spreadsheet), XLSX, PDF and images.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Security;
using System.Text;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraPivotGrid
{
    /// <summary>Each export writes the table as it is shown: the header line, the rows with their totals, the cells as displayed text.</summary>
    public partial class PivotGridControl
    {
        private List<string[]> Table() { List<bool> totals; return BuildTable(out totals); }

        public void ExportToHtml(string path)
        {
            var html = new StringBuilder("<!DOCTYPE html>\n<html><head><meta charset=\"utf-8\"></head><body>\n<table border=\"1\" cellspacing=\"0\">\n");
            var table = Table();
            for (int r = 0; r < table.Count; r++)
            {
                string tag = r == 0 ? "th" : "td";
                html.Append("<tr>").Append(string.Concat(table[r].Select(c => "<" + tag + ">" + WebUtility.HtmlEncode(c) + "</" + tag + ">"))).Append("</tr>\n");
            }
            File.WriteAllText(path, html.Append("</table>\n</body></html>\n").ToString(), Encoding.UTF8);
        }

        /// <summary>Comma-separated values, quoted where a cell holds a comma, quote or line break.</summary>
        public void ExportToCsv(string path)
        {
            Func<string, string> quote = c => c.IndexOfAny(new[] { ',', '"', '\n', '\r' }) < 0 ? c : "\"" + c.Replace("\"", "\"\"") + "\"";
            File.WriteAllLines(path, Table().Select(row => string.Join(",", row.Select(quote))), Encoding.UTF8);
        }

        /// <summary>Tab-separated text.</summary>
        public void ExportToText(string path)
        {
            File.WriteAllLines(path, Table().Select(row => string.Join("\t", row)), Encoding.UTF8);
        }

        public void ExportToRtf(string path)
        {
            Func<string, string> escape = c => string.Concat(c.Select(ch => ch == '\\' || ch == '{' || ch == '}' ? "\\" + ch : ch > 127 ? "\\u" + (short)ch + "?" : ch.ToString()));
            var rtf = new StringBuilder("{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\fs18\n");
            foreach (var row in Table())
            {
                rtf.Append("\\trowd");
                for (int c = 1; c <= row.Length; c++) rtf.Append("\\clbrdrt\\brdrs\\clbrdrl\\brdrs\\clbrdrb\\brdrs\\clbrdrr\\brdrs\\cellx").Append(c * 1800);
                rtf.Append("\n").Append(string.Concat(row.Select(cell => "\\pard\\intbl " + escape(cell) + "\\cell "))).Append("\\row\n");
            }
            File.WriteAllText(path, rtf.Append("}\n").ToString(), Encoding.ASCII);
        }

        /// <summary>An XML spreadsheet (the Excel 2003 format), numbers as numbers unless the mode is Text.</summary>
        public void ExportToXls(string path, TextExportMode mode)
        {
            // DevExpress writes a binary Excel 97-2003 workbook here. This stub instead writes XML
            // text, one Data element per displayed cell, and carries none of the control's
            // formatting.
            var xml = new StringBuilder("<?xml version=\"1.0\"?>\n<Workbook xmlns=\"urn:schemas-microsoft-com:office:spreadsheet\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">\n<Worksheet ss:Name=\"Sheet1\"><Table>\n");
            foreach (var row in Table())
            {
                xml.Append("<Row>");
                foreach (var cell in row)
                {
                    decimal number = 0;
                    bool isNumber = mode == TextExportMode.Value && decimal.TryParse(cell, NumberStyles.Number, CultureInfo.CurrentCulture, out number);
                    xml.Append("<Cell><Data ss:Type=\"").Append(isNumber ? "Number" : "String").Append("\">")
                       .Append(isNumber ? number.ToString(CultureInfo.InvariantCulture) : SecurityElement.Escape(cell)).Append("</Data></Cell>");
                }
                xml.Append("</Row>\n");
            }
            File.WriteAllText(path, xml.Append("</Table></Worksheet>\n</Workbook>\n").ToString(), Encoding.UTF8);
        }

        /// <summary>An Office Open XML workbook with one sheet of inline strings (numbers as numbers unless the mode is Text).</summary>
        public void ExportToXlsx(string path, TextExportMode mode)
        {
            var sheet = new StringBuilder("<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n<worksheet xmlns=\"http://schemas.openxmlformats.org/spreadsheetml/2006/main\"><sheetData>");
            var table = Table();
            for (int r = 0; r < table.Count; r++)
            {
                sheet.Append("<row r=\"").Append(r + 1).Append("\">");
                for (int c = 0; c < table[r].Length; c++)
                {
                    string reference = ColumnName(c) + (r + 1);
                    decimal number;
                    if (mode == TextExportMode.Value && decimal.TryParse(table[r][c], NumberStyles.Number, CultureInfo.CurrentCulture, out number))
                        sheet.Append("<c r=\"").Append(reference).Append("\"><v>").Append(number.ToString(CultureInfo.InvariantCulture)).Append("</v></c>");
                    else
                        sheet.Append("<c r=\"").Append(reference).Append("\" t=\"inlineStr\"><is><t>").Append(SecurityElement.Escape(table[r][c])).Append("</t></is></c>");
                }
                sheet.Append("</row>");
            }
            sheet.Append("</sheetData></worksheet>");
            var parts = new Dictionary<string, string>
            {
                ["[Content_Types].xml"] = "<?xml version=\"1.0\" encoding=\"UTF-8\"?><Types xmlns=\"http://schemas.openxmlformats.org/package/2006/content-types\"><Default Extension=\"rels\" ContentType=\"application/vnd.openxmlformats-package.relationships+xml\"/><Default Extension=\"xml\" ContentType=\"application/xml\"/><Override PartName=\"/xl/workbook.xml\" ContentType=\"application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml\"/><Override PartName=\"/xl/worksheets/sheet1.xml\" ContentType=\"application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml\"/></Types>",
                ["_rels/.rels"] = "<?xml version=\"1.0\" encoding=\"UTF-8\"?><Relationships xmlns=\"http://schemas.openxmlformats.org/package/2006/relationships\"><Relationship Id=\"rId1\" Type=\"http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument\" Target=\"xl/workbook.xml\"/></Relationships>",
                ["xl/workbook.xml"] = "<?xml version=\"1.0\" encoding=\"UTF-8\"?><workbook xmlns=\"http://schemas.openxmlformats.org/spreadsheetml/2006/main\" xmlns:r=\"http://schemas.openxmlformats.org/officeDocument/2006/relationships\"><sheets><sheet name=\"Sheet1\" sheetId=\"1\" r:id=\"rId1\"/></sheets></workbook>",
                ["xl/_rels/workbook.xml.rels"] = "<?xml version=\"1.0\" encoding=\"UTF-8\"?><Relationships xmlns=\"http://schemas.openxmlformats.org/package/2006/relationships\"><Relationship Id=\"rId1\" Type=\"http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet\" Target=\"worksheets/sheet1.xml\"/></Relationships>",
                ["xl/worksheets/sheet1.xml"] = sheet.ToString(),
            };
            using (var zip = ZipFile(path))
                foreach (var part in parts)
                    using (var writer = new StreamWriter(zip.CreateEntry(part.Key).Open(), new UTF8Encoding(false)))
                        writer.Write(part.Value);
        }

        private static ZipArchive ZipFile(string path) { return new ZipArchive(File.Create(path), ZipArchiveMode.Create); }

        private static string ColumnName(int index)
        {
            string name = "";
            for (index++; index > 0; index = (index - 1) / 26) name = (char)('A' + (index - 1) % 26) + name;
            return name;
        }

        /// <summary>The table as lines of text with aligned columns.</summary>
        private List<string> TextLines()
        {
            var table = Table();
            var widths = Enumerable.Range(0, table[0].Length).Select(c => table.Max(row => row[c].Length)).ToArray();
            return table.Select(row => string.Join("  ", row.Select((cell, c) => cell.PadRight(widths[c])))).ToList();
        }

        /// <summary>A PDF of A4 pages in landscape with the table in a fixed-width font, 50 lines a page.</summary>
        public void ExportToPdf(string path)
        {
            // DevExpress lays out the control's print view, with its fonts, colours and cell
            // borders. This stub prints the aligned text lines from TextLines in Courier instead.
            // The text is encoded in code page 1252, so characters outside that code page are
            // replaced in the file.
            var lines = TextLines();
            var pages = new List<List<string>>();
            for (int i = 0; i < lines.Count || pages.Count == 0; i += 50) pages.Add(lines.Skip(i).Take(50).ToList());
            var objects = new List<string> { "<< /Type /Catalog /Pages 2 0 R >>", null, "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>" };
            var kids = new List<string>();
            foreach (var page in pages)
            {
                var text = new StringBuilder("BT /F1 8 Tf 10 TL 30 560 Td\n");
                foreach (var line in page)
                    text.Append('(').Append(line.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") Tj T*\n");
                text.Append("ET");
                objects.Add("<< /Length " + Encoding.GetEncoding(1252).GetByteCount(text.ToString()) + " >>\nstream\n" + text + "\nendstream");
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 842 595] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (objects.Count) + " 0 R >>");
                kids.Add(objects.Count + " 0 R");
            }
            objects[1] = "<< /Type /Pages /Kids [" + string.Join(" ", kids) + "] /Count " + pages.Count + " >>";
            var encoding = Encoding.GetEncoding(1252);
            using (var stream = File.Create(path))
            {
                var offsets = new List<long>();
                Action<string> write = s => { var bytes = encoding.GetBytes(s); stream.Write(bytes, 0, bytes.Length); };
                write("%PDF-1.4\n");
                for (int i = 0; i < objects.Count; i++) { offsets.Add(stream.Position); write((i + 1) + " 0 obj\n" + objects[i] + "\nendobj\n"); }
                long xref = stream.Position;
                write("xref\n0 " + (objects.Count + 1) + "\n0000000000 65535 f \n" + string.Concat(offsets.Select(o => o.ToString("D10") + " 00000 n \n")));
                write("trailer\n<< /Size " + (objects.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            }
        }

        /// <summary>A picture of the table; the file extension picks the format (BMP when unknown).</summary>
        public void ExportToImage(string path)
        {
            var table = Table();
            // DevExpress draws the control's own appearance into the image. This stub draws a
            // plain grid with a grey header row in the control's Font, with each column sized to
            // its widest measured cell plus 10 pixels.
            using (var measure = Graphics.FromImage(new Bitmap(1, 1)))
            {
                var widths = Enumerable.Range(0, table[0].Length).Select(c => (int)table.Max(row => measure.MeasureString(row[c], Font).Width) + 10).ToArray();
                int height = Font.Height + 6;
                using (var bitmap = new Bitmap(Math.Max(1, widths.Sum()), table.Count * height))
                using (var g = Graphics.FromImage(bitmap))
                {
                    g.Clear(Color.White);
                    for (int r = 0; r < table.Count; r++)
                        for (int c = 0, x = 0; c < widths.Length; x += widths[c], c++)
                        {
                            var cell = new Rectangle(x, r * height, widths[c] - 1, height - 1);
                            if (r == 0) g.FillRectangle(Brushes.LightGray, cell);
                            g.DrawRectangle(Pens.Gray, cell);
                            g.DrawString(table[r][c], Font, Brushes.Black, x + 4, r * height + 3);
                        }
                    string ext = Path.GetExtension(path).ToLowerInvariant();
                    var format = ext == ".png" ? ImageFormat.Png : ext == ".jpg" || ext == ".jpeg" ? ImageFormat.Jpeg : ext == ".gif" ? ImageFormat.Gif : ImageFormat.Bmp;
                    bitmap.Save(path, format);
                }
            }
        }
    }
}
