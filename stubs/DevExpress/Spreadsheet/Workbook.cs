// Stand-in for the DevExpress suite (not served by any registry): DevExpress.Spreadsheet.Workbook.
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
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Native;
using ClosedXML.Excel;

namespace DevExpress.Spreadsheet
{
    /// <summary>A workbook without a window: loads .xlsx/.xlsm (ClosedXML), .xls (NPOI) or CSV and writes its
    /// sheets' cells as PDF tables.</summary>
    public class Workbook : IDisposable
    {
        private readonly List<IList<object[]>> sheets = new List<IList<object[]>>();

        public void LoadDocument(string path)
        {
            DocumentFormat format;
            switch (Path.GetExtension(path).ToLowerInvariant())
            {
                case ".xls": format = DocumentFormat.Xls; break;
                case ".xlsm": format = DocumentFormat.Xlsm; break;
                case ".csv": case ".txt": format = DocumentFormat.Csv; break;
                default: format = DocumentFormat.OpenXml; break;
            }
            using (var fs = File.OpenRead(path)) LoadDocument(fs, format);
        }

        public void LoadDocument(Stream stream, DocumentFormat format)
        {
            sheets.Clear();
            var ms = new MemoryStream();
            stream.CopyTo(ms);
            ms.Position = 0;
            switch (format)
            {
                case DocumentFormat.Xls:
                    var hssf = new NPOI.HSSF.UserModel.HSSFWorkbook(ms);
                    var formatter = new NPOI.SS.UserModel.DataFormatter();
                    for (int i = 0; i < hssf.NumberOfSheets; i++)
                    {
                        NPOI.SS.UserModel.ISheet sheet = hssf.GetSheetAt(i);
                        var rows = new List<object[]>();
                        for (int r = 0; r <= sheet.LastRowNum; r++)
                        {
                            NPOI.SS.UserModel.IRow row = sheet.GetRow(r);
                            if (row == null || row.LastCellNum <= 0) { rows.Add(new object[0]); continue; }
                            rows.Add(Enumerable.Range(0, row.LastCellNum).Select(c => (object)(row.GetCell(c) == null ? "" : formatter.FormatCellValue(row.GetCell(c)))).ToArray());
                        }
                        sheets.Add(Trim(rows));
                    }
                    break;
                case DocumentFormat.Csv:
                    var csv = new List<object[]>();
                    using (var reader = new StreamReader(ms, Encoding.UTF8, true))
                    {
                        string line;
                        while ((line = reader.ReadLine()) != null) csv.Add(SplitCsv(line));
                    }
                    sheets.Add(csv);
                    break;
                default:
                    using (var wb = new XLWorkbook(ms))
                    {
                        foreach (IXLWorksheet ws in wb.Worksheets)
                        {
                            var rows = new List<object[]>();
                            IXLRange used = ws.RangeUsed();
                            if (used != null)
                            {
                                int lastCol = used.LastColumn().ColumnNumber();
                                for (int r = 1; r <= used.LastRow().RowNumber(); r++)
                                    rows.Add(Enumerable.Range(1, lastCol).Select(c => (object)ws.Cell(r, c).GetFormattedString()).ToArray());
                            }
                            sheets.Add(rows);
                        }
                    }
                    break;
            }
        }

        private static IList<object[]> Trim(List<object[]> rows)
        {
            while (rows.Count > 0 && rows[rows.Count - 1].All(v => string.IsNullOrEmpty(v as string))) rows.RemoveAt(rows.Count - 1);
            return rows;
        }

        private static object[] SplitCsv(string line)
        {
            var cells = new List<object>();
            var sb = new StringBuilder();
            bool quoted = false;
            for (int i = 0; i < line.Length; i++)
            {
                char ch = line[i];
                if (quoted)
                {
                    if (ch == '"' && i + 1 < line.Length && line[i + 1] == '"') { sb.Append('"'); i++; }
                    else if (ch == '"') quoted = false;
                    else sb.Append(ch);
                }
                else if (ch == '"') quoted = true;
                else if (ch == ',') { cells.Add(sb.ToString()); sb.Clear(); }
                else sb.Append(ch);
            }
            cells.Add(sb.ToString());
            return cells.ToArray();
        }

        public void ExportToPdf(Stream stream)
        {
            using (var ps = new PrintingSystem())
            {
                TextPages.BuildTable(ps, sheets, new Font("Arial", 9f));
                ps.ExportToPdf(stream);
            }
        }

        /// <summary>Writes the workbook's sheets (one empty sheet when it has none): .xlsx/.xlsm through ClosedXML, CSV as text.</summary>
        public void SaveDocument(string path, DocumentFormat format)
        {
            if (format == DocumentFormat.Csv)
            {
                var rows = sheets.Count > 0 ? sheets[0] : new List<object[]>();
                File.WriteAllLines(path, rows.Select(r => string.Join(",", r.Select(c => "\"" + Convert.ToString(c).Replace("\"", "\"\"") + "\""))));
                return;
            }
            using (var wb = new XLWorkbook())
            {
                int n = 0;
                foreach (var rows in sheets.Count > 0 ? sheets : new List<IList<object[]>> { new List<object[]>() })
                {
                    var ws = wb.Worksheets.Add("Sheet" + (++n));
                    for (int r = 0; r < rows.Count; r++)
                        for (int c = 0; c < rows[r].Length; c++)
                            ws.Cell(r + 1, c + 1).Value = Convert.ToString(rows[r][c]);
                }
                wb.SaveAs(path);
            }
        }

        public void Dispose()
        {
            sheets.Clear();
        }
    }
}
