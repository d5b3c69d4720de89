// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraPrinting.Native.ComponentTable.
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
using System.Data;

namespace DevExpress.XtraPrinting.Native
{
    /// <summary>Reads the visible columns and the rows a printable component shows: a DataGridView, a
    /// ListView, or a grid-like control with DataSource/DataMember and a MainView whose Columns carry
    /// FieldName, Caption, Visible and VisibleIndex.</summary>
    internal static class ComponentTable
    {
        public static void Read(object component, out List<string> captions, out List<object[]> rows)
        {
            captions = new List<string>();
            rows = new List<object[]>();
            if (component is DataGridView dgv)
            {
                var cols = dgv.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).ToList();
                captions.AddRange(cols.Select(c => c.HeaderText));
                foreach (DataGridViewRow r in dgv.Rows)
                    if (!r.IsNewRow) rows.Add(cols.Select(c => r.Cells[c.Index].Value).ToArray());
                return;
            }
            if (component is ListView lv)
            {
                captions.AddRange(lv.Columns.Cast<ColumnHeader>().Select(c => c.Text));
                foreach (ListViewItem it in lv.Items)
                    rows.Add(Enumerable.Range(0, Math.Max(1, captions.Count)).Select(i => (object)(i < it.SubItems.Count ? it.SubItems[i].Text : "")).ToArray());
                if (captions.Count == 0) captions.Add("");
                return;
            }
            object dataSource = Get(component, "DataSource");
            string dataMember = Get(component, "DataMember") as string ?? "";
            if (dataSource == null) return;
            IList list = ListBindingHelper.GetList(dataSource, dataMember) as IList;
            if (list == null) return;
            PropertyDescriptorCollection props = ListBindingHelper.GetListItemProperties(list);

            var fields = new List<Tuple<string, string>>();
            object view = Get(component, "MainView") ?? Get(component, "DefaultView");
            if (Get(view, "Columns") is IEnumerable columns)
            {
                var visible = new List<Tuple<int, string, string>>();
                foreach (object col in columns)
                {
                    if (Get(col, "Visible") is bool v && !v) continue;
                    string field = Get(col, "FieldName") as string;
                    if (string.IsNullOrEmpty(field) || props.Find(field, true) == null) continue;
                    int index = Get(col, "VisibleIndex") is int i ? i : visible.Count;
                    if (index < 0) continue;
                    string caption = Get(col, "Caption") as string;
                    visible.Add(Tuple.Create(index, field, string.IsNullOrEmpty(caption) ? Caption(dataSource, list, field) : caption));
                }
                fields.AddRange(visible.OrderBy(t => t.Item1).Select(t => Tuple.Create(t.Item2, t.Item3)));
            }
            if (fields.Count == 0)
                foreach (PropertyDescriptor p in props)
                    if (!typeof(IList).IsAssignableFrom(p.PropertyType) || p.PropertyType == typeof(byte[]))
                        fields.Add(Tuple.Create(p.Name, Caption(dataSource, list, p.Name)));

            captions.AddRange(fields.Select(f => f.Item2));
            var descriptors = fields.Select(f => props.Find(f.Item1, true)).ToList();
            foreach (object item in list)
                rows.Add(descriptors.Select(d => d.GetValue(item)).ToArray());
        }

        private static string Caption(object dataSource, IList list, string field)
        {
            DataTable table = (list as DataView)?.Table ?? dataSource as DataTable;
            if (table != null && table.Columns.Contains(field)) return table.Columns[field].Caption;
            return field;
        }

        internal static object Get(object o, string property)
        {
            if (o == null) return null;
            try
            {
                return o.GetType().GetProperty(property, System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance)?.GetValue(o, null);
            }
            catch (System.Reflection.AmbiguousMatchException)
            {
                return o.GetType().GetProperties().FirstOrDefault(p => p.Name == property && p.GetIndexParameters().Length == 0)?.GetValue(o, null);
            }
        }
    }
}
