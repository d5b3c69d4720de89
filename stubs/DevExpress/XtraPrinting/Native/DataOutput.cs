// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.DataOutput.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using ClosedXML.Excel;
using System.Globalization;

namespace DevExpress.XtraPrinting.Native
{
    /// <summary>Writes the rows of a document (first row: column captions) as CSV, text, HTML, .xls or .xlsx.</summary>
    internal static class DataOutput
    {
        public static string Text(object v)
        {
            if (v == null || v is DBNull) return "";
            if (v is DateTime d) return d.TimeOfDay == TimeSpan.Zero ? d.ToShortDateString() : d.ToString("g");
            return Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        public static void Csv(IList<object[]> rows, Stream stream, string separator, Encoding encoding, bool quoteAll)
        {
            string sep = string.IsNullOrEmpty(separator) ? "," : separator;
            var w = new StreamWriter(stream, encoding ?? Encoding.UTF8);
            foreach (object[] row in rows)
            {
                w.WriteLine(string.Join(sep, row.Select(v =>
                {
                    string s = Text(v);
                    bool quote = quoteAll || s.Contains(sep) || s.Contains("\"") || s.Contains("\n") || s.Contains("\r");
                    return quote ? "\"" + s.Replace("\"", "\"\"") + "\"" : s;
                })));
            }
            w.Flush();
        }

        public static void Html(IList<object[]> rows, Stream stream, string title, string charset)
        {
            Encoding enc = Encoding.UTF8;
            try { if (!string.IsNullOrEmpty(charset)) enc = Encoding.GetEncoding(charset); } catch (ArgumentException) { }
            var w = new StreamWriter(stream, enc);
            w.WriteLine("<!DOCTYPE html>");
            w.WriteLine("<html><head><meta charset=\"" + enc.WebName + "\"><title>" + System.Net.WebUtility.HtmlEncode(title ?? "") + "</title></head><body>");
            w.WriteLine("<table border=\"1\" cellspacing=\"0\" cellpadding=\"3\">");
            for (int i = 0; i < rows.Count; i++)
            {
                string tag = i == 0 ? "th" : "td";
                w.WriteLine("<tr>" + string.Concat(rows[i].Select(v => "<" + tag + ">" + System.Net.WebUtility.HtmlEncode(Text(v)) + "</" + tag + ">")) + "</tr>");
            }
            w.WriteLine("</table></body></html>");
            w.Flush();
        }

        public static void Xlsx(IList<object[]> rows, Stream stream, string sheetName, bool showGridLines, bool values)
        {
            using (var wb = new XLWorkbook())
            {
                IXLWorksheet ws = wb.Worksheets.Add(SafeSheetName(sheetName));
                ws.ShowGridLines = showGridLines;
                for (int r = 0; r < rows.Count; r++)
                {
                    for (int c = 0; c < rows[r].Length; c++)
                    {
                        object v = rows[r][c];
                        IXLCell cell = ws.Cell(r + 1, c + 1);
                        if (!values || v == null || v is DBNull) cell.Value = Text(v);
                        else if (v is DateTime d) cell.Value = d;
                        else if (v is bool b) cell.Value = b;
                        else if (IsNumber(v)) cell.Value = Convert.ToDouble(v, CultureInfo.InvariantCulture);
                        else cell.Value = Text(v);
                    }
                }
                if (rows.Count > 0)
                {
                    ws.Row(1).Style.Font.Bold = true;
                    ws.Columns().AdjustToContents();
                }
                wb.SaveAs(stream);
            }
        }

        public static void Xls(IList<object[]> rows, Stream stream, string sheetName, bool showGridLines, bool values)
        {
            var wb = new NPOI.HSSF.UserModel.HSSFWorkbook();
            NPOI.SS.UserModel.ISheet sheet = wb.CreateSheet(SafeSheetName(sheetName));
            sheet.DisplayGridlines = showGridLines;
            NPOI.SS.UserModel.ICellStyle dateStyle = wb.CreateCellStyle();
            dateStyle.DataFormat = wb.CreateDataFormat().GetFormat("m/d/yy h:mm");
            for (int r = 0; r < rows.Count; r++)
            {
                NPOI.SS.UserModel.IRow row = sheet.CreateRow(r);
                for (int c = 0; c < rows[r].Length; c++)
                {
                    object v = rows[r][c];
                    NPOI.SS.UserModel.ICell cell = row.CreateCell(c);
                    if (!values || v == null || v is DBNull) cell.SetCellValue(Text(v));
                    else if (v is DateTime d) { cell.SetCellValue(d); cell.CellStyle = dateStyle; }
                    else if (v is bool b) cell.SetCellValue(b);
                    else if (IsNumber(v)) cell.SetCellValue(Convert.ToDouble(v, CultureInfo.InvariantCulture));
                    else cell.SetCellValue(Text(v));
                }
            }
            wb.Write(stream, true);
            wb.Close();
        }

        private static bool IsNumber(object v)
        {
            return v is byte || v is short || v is int || v is long || v is float || v is double || v is decimal || v is sbyte || v is ushort || v is uint || v is ulong;
        }

        private static string SafeSheetName(string name)
        {
            string s = string.IsNullOrWhiteSpace(name) ? "Sheet1" : name;
            foreach (char ch in new[] { ':', '\\', '/', '?', '*', '[', ']' }) s = s.Replace(ch, '_');
            return s.Length > 31 ? s.Substring(0, 31) : s;
        }

        /// <summary>Opens a file for writing, replacing an existing one and creating its folder.</summary>
        public static FileStream Create(string path)
        {
            string dir = Path.GetDirectoryName(Path.GetFullPath(path));
            if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);
            return new FileStream(path, FileMode.Create, FileAccess.Write);
        }
    }
}
