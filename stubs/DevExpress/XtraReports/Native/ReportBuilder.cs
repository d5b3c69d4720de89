// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.Native.ReportBuilder.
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
using DevExpress.XtraReports.UI;
using System.Globalization;

namespace DevExpress.XtraReports.Native
{
    /// <summary>Lays a report's bands out into pages: report header, groups, a detail band per row (each
    /// followed by the detail reports), report footer; page header/footer and margin bands on every page.</summary>
    internal class ReportBuilder
    {
        private readonly XtraReport report;
        private readonly PrintingSystem ps;
        private PageFlow flow;
        private RowContext current = new RowContext();

        public ReportBuilder(XtraReport report)
        {
            this.report = report;
            ps = report.PrintingSystem;
        }

        public void Build()
        {
            ps.ClearDocument();
            SizeF page = report.PageSizeHundredths;
            float k = 100f / report.Dpi;
            var m = report.Margins;
            var content = new RectangleF(m.Left * k, m.Top * k, Math.Max(1f, page.Width - (m.Left + m.Right) * k), Math.Max(1f, page.Height - (m.Top + m.Bottom) * k));
            ps.PageSettings.Landscape = report.Landscape;
            flow = new PageFlow(ps, page, content);
            flow.PageStarted = (pg, f) =>
            {
                Block top = Render(report.Bands.OfType<TopMarginBand>().FirstOrDefault(), current);
                if (top != null) f.Place(pg, top, 0);
                Block bottom = Render(report.Bands.OfType<BottomMarginBand>().FirstOrDefault(), current);
                if (bottom != null) f.Place(pg, bottom, content.Bottom);
                Block header = Render(report.Bands.OfType<PageHeaderBand>().FirstOrDefault(), current);
                if (header != null) f.Place(pg, header, content.Top);
                Block footer = Render(report.Bands.OfType<PageFooterBand>().FirstOrDefault(), current);
                if (footer != null) f.Place(pg, footer, content.Bottom - footer.Height);
                return Tuple.Create(header?.Height ?? 0f, footer?.Height ?? 0f);
            };
            Container(report.Bands, report.DataSource, report.DataMember, null);
            flow.Finish();
            ps.FinishDocument();
        }

        private static IList<object> Rows(object dataSource, string dataMember, out PropertyDescriptorCollection props)
        {
            props = null;
            if (dataSource == null) return null;
            IList list = ListBindingHelper.GetList(dataSource, dataMember ?? "") as IList;
            if (list == null) return null;
            props = ListBindingHelper.GetListItemProperties(list);
            return list.Cast<object>().ToList();
        }

        /// <summary>Prints the bands of the report or of a detail report over its rows.</summary>
        private void Container(BandCollection bands, object dataSource, string dataMember, RowContext parent)
        {
            IList<object> rows = Rows(dataSource, dataMember, out PropertyDescriptorCollection props);
            var ctx = new RowContext();
            if (rows == null)
            {
                rows = new List<object> { parent?.Row };
                props = parent?.Props;
            }
            ctx.Props = props;
            ctx.ReportRows = rows;
            ctx.Row = rows.FirstOrDefault();
            ctx.GroupRows = rows;
            current = ctx;

            foreach (ReportHeaderBand b in bands.OfType<ReportHeaderBand>()) Add(b, ctx);

            // Only the first GroupHeaderBand that has group fields is used, so this stub builds a
            // single group level and prints no GroupFooterBand; DevExpress nests group headers by
            // their level and prints each group's footer.
            GroupHeaderBand group = bands.OfType<GroupHeaderBand>().FirstOrDefault(g => g.GroupFields.Count > 0);
            var groups = new List<List<object>>();
            if (group == null) groups.Add(rows.ToList());
            else
            {
                IEnumerable<object> ordered = rows;
                IOrderedEnumerable<object> sorted = null;
                foreach (GroupField gf in group.GroupFields)
                {
                    string name = gf.FieldName;
                    Func<object, object> key = r => ctx.Field(r, name);
                    if (gf.SortOrder == XRColumnSortOrder.None) continue;
                    if (sorted == null)
                        sorted = gf.SortOrder == XRColumnSortOrder.Descending ? ordered.OrderByDescending(key, Comparer.Instance) : ordered.OrderBy(key, Comparer.Instance);
                    else
                        sorted = gf.SortOrder == XRColumnSortOrder.Descending ? sorted.ThenByDescending(key, Comparer.Instance) : sorted.ThenBy(key, Comparer.Instance);
                }
                List<object> list = (sorted ?? ordered).ToList();
                string last = null;
                foreach (object r in list)
                {
                    string keyText = string.Join("\u0001", group.GroupFields.Select(gf => ReportExpression.Str(ctx.Field(r, gf.FieldName))));
                    if (groups.Count == 0 || keyText != last) groups.Add(new List<object>());
                    groups[groups.Count - 1].Add(r);
                    last = keyText;
                }
            }

            foreach (List<object> groupRows in groups)
            {
                ctx.GroupRows = groupRows;
                ctx.Row = groupRows.FirstOrDefault();
                if (group != null) Add(group, ctx);
                foreach (object row in groupRows)
                {
                    ctx.Row = row;
                    current = ctx;
                    foreach (DetailBand b in bands.OfType<DetailBand>()) Add(b, ctx);
                    foreach (DetailReportBand d in bands.OfType<DetailReportBand>().Where(d => d.Visible).OrderBy(d => d.Level))
                    {
                        if (d.RaiseBeforePrint()) continue;
                        Container(d.Bands, d.DataSource, d.DataMember, ctx);
                        current = ctx;
                    }
                }
            }
            ctx.GroupRows = rows;
            foreach (ReportFooterBand b in bands.OfType<ReportFooterBand>()) Add(b, ctx);
        }

        private void Add(Band band, RowContext ctx)
        {
            Block b = Render(band, ctx);
            if (b != null) flow.Add(b);
        }

        private class Entry
        {
            public int Order;
            public RectangleF Rect;
            public readonly List<PageItem> Items = new List<PageItem>();
            public float Delta;
            public float Shift;
        }

        /// <summary>A band's controls for one row, moved down (or up) where controls above grew (or were suppressed).</summary>
        private Block Render(Band band, RowContext ctx)
        {
            if (band == null || !band.Visible || band.RaiseBeforePrint()) return null;
            float kb = 100f / band.Dpi;
            float height = band.HeightF * kb;
            var entries = new List<Entry>();
            int order = 0;
            foreach (XRControl c in band.Controls)
            {
                order++;
                if (!c.Visible || c.RaiseBeforePrint()) continue;
                Entry e = Control(c, ctx);
                if (e == null) continue;
                e.Order = order;
                entries.Add(e);
            }
            entries = entries.OrderBy(e => e.Rect.Top).ToList();
            const float eps = 0.5f;
            foreach (Entry e in entries)
            {
                var above = entries.Where(a => a != e && a.Rect.Bottom <= e.Rect.Top + eps).ToList();
                if (above.Count == 0) continue;
                float nearest = above.Max(a => a.Rect.Bottom);
                e.Shift = above.Where(a => a.Rect.Bottom >= nearest - eps).Max(a => a.Shift + a.Delta);
            }
            var block = new Block();
            float bottom = 0;
            // The first control of the collection is in front: draw from the last one.
            foreach (Entry e in entries.OrderByDescending(x => x.Order))
            {
                foreach (PageItem item in e.Items)
                {
                    PageItem placed = item.Offset(e.Rect.X, e.Rect.Y + e.Shift);
                    block.Items.Add(placed);
                    bottom = Math.Max(bottom, placed.Bounds.Bottom);
                }
            }
            float shift = 0;
            if (entries.Count > 0)
            {
                float lowest = entries.Max(e => e.Rect.Bottom);
                shift = entries.Where(e => e.Rect.Bottom >= lowest - eps).Max(e => e.Shift + e.Delta);
            }
            block.Height = Math.Max(bottom, height + shift);
            return block;
        }

        private Entry Control(XRControl c, RowContext ctx)
        {
            var e = new Entry { Rect = c.BoundsHundredths };
            var local = new RectangleF(0, 0, e.Rect.Width, e.Rect.Height);
            switch (c)
            {
                case XRTable table:
                    Table(table, e, ctx);
                    return e;
                case XRLine line:
                    e.Items.Add(new PageItem { Kind = PageItemKind.Line, Bounds = local, ForeColor = line.ForeColor, LineWidth = line.LineWidth });
                    return e;
                case XRShape shape:
                    e.Items.Add(new PageItem { Kind = PageItemKind.Box, Bounds = local, TextBounds = local, BackColor = shape.BackColor, BorderColor = shape.ForeColor, Borders = BorderSide.All, BorderWidth = shape.LineWidth });
                    return e;
                case XRPictureBox pic:
                    e.Items.Add(new PageItem { Kind = PageItemKind.Image, Bounds = local, TextBounds = pic.Padding.Deflate(local), Image = pic.Image, Sizing = pic.Sizing, BackColor = pic.BackColor, Borders = pic.Borders, BorderColor = pic.BorderColor, BorderWidth = pic.BorderWidth });
                    return e;
                case XRPrintableComponentContainer container:
                    ComponentTable.Read(container.PrintableComponent, out List<string> captions, out List<object[]> rows);
                    if (captions.Count == 0) return e;
                    Font font = (container.PrintableComponent as System.Windows.Forms.Control)?.Font ?? container.Font.ToFont();
                    List<Block> blocks = TableBuilder.Build(captions, rows, local.Width, font, new Font(font, FontStyle.Bold), out Block header);
                    float y = 0;
                    foreach (Block b in new[] { header }.Concat(blocks))
                    {
                        foreach (PageItem item in b.Items) e.Items.Add(item.Offset(0, y));
                        y += b.Height;
                    }
                    e.Delta = y - local.Height;
                    return e;
            }
            Label(c, local, ctx, e);
            return e;
        }

        private void Table(XRTable table, Entry e, RowContext ctx)
        {
            var rows = table.Rows.Where(r => r.Visible).ToList();
            double rowWeights = rows.Sum(r => r.Weight);
            float y = 0;
            foreach (XRTableRow row in rows)
            {
                float rh = rowWeights > 0 ? (float)(e.Rect.Height * row.Weight / rowWeights) : 0;
                var cells = row.Cells.ToList();
                double cellWeights = cells.Sum(c => c.Weight);
                float x = 0, grow = 0;
                var rowItems = new List<Entry>();
                foreach (XRTableCell cell in cells)
                {
                    float cw = cellWeights > 0 ? (float)(e.Rect.Width * cell.Weight / cellWeights) : 0;
                    var ce = new Entry { Rect = new RectangleF(x, y, cw, rh) };
                    x += cw;
                    if (!cell.Visible || cell.RaiseBeforePrint()) continue;
                    Label(cell, new RectangleF(0, 0, cw, rh), ctx, ce);
                    grow = Math.Max(grow, ce.Delta);
                    rowItems.Add(ce);
                }
                foreach (Entry ce in rowItems)
                    foreach (PageItem item in ce.Items)
                    {
                        PageItem placed = item.Offset(ce.Rect.X, ce.Rect.Y);
                        placed.Bounds.Height = rh + grow;
                        e.Items.Add(placed);
                    }
                y += rh + grow;
                e.Delta += grow;
            }
        }

        /// <summary>The text of a label for the row: bound field, expression, or its own text.</summary>
        internal string LabelText(XRControl c, RowContext ctx, out bool bound)
        {
            bound = false;
            string text = c.Text;
            XRBinding binding = c.DataBindings.FirstOrDefault(b => string.Equals(b.PropertyName, "Text", StringComparison.OrdinalIgnoreCase));
            if (binding != null)
            {
                bound = true;
                object v = ctx.Field(binding.DataMember);
                string fmt = !string.IsNullOrEmpty(binding.FormatString) ? binding.FormatString : (c as XRLabel)?.TextFormatString;
                text = v == null || v is DBNull ? "" : !string.IsNullOrEmpty(fmt) ? string.Format(CultureInfo.CurrentCulture, fmt, v) : DataOutput.Text(v);
            }
            ExpressionBinding expr = c.ExpressionBindings.FirstOrDefault(b => string.Equals(b.PropertyName, "Text", StringComparison.OrdinalIgnoreCase));
            if (expr != null)
            {
                bound = true;
                // A summary running over the page uses all report rows here, unlike DevExpress,
                // which totals only the rows printed on each page.
                IList<object> scope = (c as XRLabel)?.Summary.Running == SummaryRunning.Group ? ctx.GroupRows : ctx.ReportRows;
                object v = ReportExpression.Evaluate(expr.Expression, ctx.Field, Item, (fn, field) => Summary(fn, field, scope, ctx));
                text = ReportExpression.Str(v);
            }
            return text;
        }

        private static object Summary(string fn, string field, IList<object> rows, RowContext ctx)
        {
            var values = rows.Select(r => ctx.Field(r, field)).Where(v => v != null && !(v is DBNull)).ToList();
            switch (fn)
            {
                case "count": return (double)values.Count;
                case "sum": return values.Sum(v => Convert.ToDouble(v, CultureInfo.InvariantCulture));
                case "avg": return values.Count == 0 ? 0d : values.Average(v => Convert.ToDouble(v, CultureInfo.InvariantCulture));
                case "min": return values.Count == 0 ? null : values.Select(Comparer.Instance.Wrap).Min().Value;
                case "max": return values.Count == 0 ? null : values.Select(Comparer.Instance.Wrap).Max().Value;
            }
            // Only count, sum, avg, min and max are known here; DevExpress also has other summary
            // functions such as sumMedian and sumRecordNumber, which throw in this stub.
            throw new FormatException("Unknown summary function sum" + fn);
        }

        /// <summary>A property of the report control with that name.</summary>
        private object Item(string name, string property)
        {
            XRControl c = Find(report, name);
            if (c == null) throw new FormatException("No report control named " + name);
            return ComponentTable.Get(c, property);
        }

        private static XRControl Find(XRControl root, string name)
        {
            if (string.Equals(root.Name, name, StringComparison.OrdinalIgnoreCase)) return root;
            IEnumerable<XRControl> children = root.Controls;
            if (root is XtraReport r) children = children.Concat(r.Bands);
            if (root is DetailReportBand d) children = children.Concat(d.Bands);
            if (root is XRTable t) children = children.Concat(t.Rows);
            if (root is XRTableRow row) children = children.Concat(row.Cells);
            foreach (XRControl c in children)
            {
                XRControl found = Find(c, name);
                if (found != null) return found;
            }
            return null;
        }

        private void Label(XRControl c, RectangleF local, RowContext ctx, Entry e)
        {
            var label = c as XRLabel;
            var item = new PageItem
            {
                Kind = c is XRPageInfo ? PageItemKind.PageInfo : PageItemKind.Box,
                Bounds = local,
                Font = c.Font.ToFont(),
                ForeColor = c.ForeColor,
                BackColor = c.BackColor,
                BorderColor = c.BorderColor,
                Borders = c.Borders,
                BorderWidth = c.BorderWidth,
                Alignment = c.TextAlignment,
                WordWrap = label?.WordWrap ?? true
            };
            item.TextBounds = c.Padding.Deflate(local);
            if (c is XRPageInfo info)
            {
                item.Format = string.IsNullOrEmpty(info.TextFormatString) ? "{0}" : info.TextFormatString;
                item.Text = item.Format;
                e.Items.Add(item);
                return;
            }
            item.Text = LabelText(c, ctx, out bool bound);
            if (bound && string.IsNullOrEmpty(item.Text) && label != null && label.ProcessNullValues != ValueSuppressType.Leave)
            {
                if (label.ProcessNullValues == ValueSuppressType.SuppressAndShrink) e.Delta = -local.Height;
                return;
            }
            // Labels only grow here: a label taller than its text keeps its height, whereas
            // DevExpress can shrink it when CanShrink is set.
            if (label == null || label.CanGrow)
            {
                float need = TextLayout.MeasureHeight(item.Text, item.Font, item.TextBounds.Width, item.WordWrap) + (local.Height - item.TextBounds.Height);
                if (need > local.Height + 0.5f && !string.IsNullOrEmpty(item.Text))
                {
                    e.Delta = need - local.Height;
                    item.Bounds.Height = need;
                    item.TextBounds.Height += e.Delta;
                }
            }
            e.Items.Add(item);
        }

        /// <summary>Orders values of mixed types: empty first, then numbers, dates and text.</summary>
        private class Comparer : IComparer<object>
        {
            public static readonly Comparer Instance = new Comparer();

            public int Compare(object a, object b)
            {
                bool na = a == null || a is DBNull, nb = b == null || b is DBNull;
                if (na || nb) return na == nb ? 0 : na ? -1 : 1;
                if (a is IComparable ca && a.GetType() == b.GetType()) return ca.CompareTo(b);
                return string.Compare(ReportExpression.Str(a), ReportExpression.Str(b), StringComparison.CurrentCulture);
            }

            public Wrapped Wrap(object v)
            {
                return new Wrapped(v);
            }
        }

        private class Wrapped : IComparable<Wrapped>, IComparable
        {
            public readonly object Value;

            public Wrapped(object v)
            {
                Value = v;
            }

            public int CompareTo(Wrapped other)
            {
                return Comparer.Instance.Compare(Value, other?.Value);
            }

            public int CompareTo(object obj)
            {
                return CompareTo(obj as Wrapped);
            }

            public override string ToString()
            {
                return ReportExpression.Str(Value);
            }
        }
    }
}
