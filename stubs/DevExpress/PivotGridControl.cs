// Stand-in for DevExpress.XtraPivotGrid.PivotGridControl: a pivot table of a data source with layouts saved as XML and exports.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using System.Xml;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraPivotGrid
{
    public enum PivotArea { RowArea, ColumnArea, FilterArea, DataArea }

    /// <summary>A column of the data source placed in an area; AreaIndex orders the fields of an area.</summary>
    public class PivotGridField
    {
        private PivotArea _area;
        private string _caption = "";
        private int _areaIndex = -1;

        public PivotGridField() { CellFormat.Changed += (s, e) => Owner?.OnLayoutChanged(); }
        public PivotGridField(string fieldName, PivotArea area) : this() { FieldName = fieldName; _area = area; }

        internal PivotGridControl Owner { get; set; }
        public string FieldName { get; set; }
        public FormatInfo CellFormat { get; } = new FormatInfo();
        public PivotArea Area { get { return _area; } set { _area = value; _areaIndex = -1; Owner?.OnLayoutChanged(); } }
        public int AreaIndex { get { return _areaIndex; } set { _areaIndex = value; Owner?.OnLayoutChanged(); } }
        public string Caption { get { return _caption; } set { _caption = value ?? ""; Owner?.OnLayoutChanged(); } }
        internal string DisplayCaption { get { return _caption.Length > 0 ? _caption : FieldName; } }
        internal void PlaceLast(int index) { if (_areaIndex < 0) _areaIndex = index; }
    }

    public class PivotGridFieldCollection : Collection<PivotGridField>
    {
        private readonly PivotGridControl _owner;
        internal PivotGridFieldCollection(PivotGridControl owner) { _owner = owner; }

        /// <summary>The field of that FieldName, or Nothing.</summary>
        public PivotGridField this[string fieldName]
        {
            get { foreach (var f in this) if (f.FieldName == fieldName) return f; return null; }
        }

        protected override void InsertItem(int index, PivotGridField item)
        {
            item.Owner = _owner;
            item.PlaceLast(this.Count(f => f.Area == item.Area));
            base.InsertItem(index, item);
            _owner.OnLayoutChanged();
        }

        protected override void RemoveItem(int index)
        {
            this[index].Owner = null;
            base.RemoveItem(index);
            _owner.OnLayoutChanged();
        }

        protected override void ClearItems()
        {
            foreach (var f in this) f.Owner = null;
            base.ClearItems();
            _owner.OnLayoutChanged();
        }
    }

    /// <summary>
    /// Groups the rows of DataSource by the values of the row fields and of the column fields and shows, for each
    /// data field, the sum of its values (the count of the values when they are not numbers) per group, with
    /// subtotals for the outer row and column fields and grand totals, each cell in the field's CellFormat. The
    /// strip above the grid shows the fields by area; clicking one moves it to another area or place. Filter-area
    /// fields are shown there but filter nothing.
    /// </summary>
    public partial class PivotGridControl : Control, ISupportInitialize
    {
        private readonly FlowLayoutPanel _strip = new FlowLayoutPanel { Dock = DockStyle.Top, AutoSize = true, WrapContents = true, Padding = new Padding(2) };
        private readonly DataGridView _grid = new DataGridView
        {
            Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false, RowHeadersVisible = false,
            BackgroundColor = SystemColors.Window, AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells,
        };
        private object _dataSource;
        private bool _refreshPending;
        private Font _totalFont;

        public PivotGridControl()
        {
            Fields = new PivotGridFieldCollection(this);
            Controls.Add(_grid);
            Controls.Add(_strip);
        }

        public PivotGridFieldCollection Fields { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();

        public object DataSource
        {
            get { return _dataSource; }
            set { _dataSource = value; OnLayoutChanged(); }
        }

        /// <summary>
        /// BeginInit and EndInit do nothing in this stub, while the real control holds back its
        /// updates until EndInit. Here each change instead queues at most one refresh through
        /// OnLayoutChanged, and no refresh is queued before the window handle exists.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The fields of an area in their order (a new list, so the fields can be removed while it is walked).</summary>
        public List<PivotGridField> GetFieldsByArea(PivotArea area)
        {
            return Fields.Where(f => f.Area == area).OrderBy(f => f.AreaIndex).ToList();
        }

        /// <summary>The table is shown again once the current changes are done.</summary>
        internal void OnLayoutChanged()
        {
            if (_refreshPending || !IsHandleCreated) return;
            _refreshPending = true;
            BeginInvoke((Action)ShowTable);
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            OnLayoutChanged();
        }

        #region Layout

        /// <summary>Writes the fields (name, area, place, caption, format string) to an XML file.</summary>
        public void SaveLayoutToXml(string path)
        {
            var doc = new XmlDocument();
            var root = doc.AppendChild(doc.CreateElement("PivotGridLayout"));
            foreach (var area in new[] { PivotArea.FilterArea, PivotArea.ColumnArea, PivotArea.RowArea, PivotArea.DataArea })
                foreach (var field in GetFieldsByArea(area))
                {
                    var element = (XmlElement)root.AppendChild(doc.CreateElement("Field"));
                    element.SetAttribute("FieldName", field.FieldName);
                    element.SetAttribute("Area", field.Area.ToString());
                    element.SetAttribute("AreaIndex", field.AreaIndex.ToString(CultureInfo.InvariantCulture));
                    element.SetAttribute("Caption", field.Caption);
                    element.SetAttribute("FormatString", field.CellFormat.FormatString);
                }
            doc.Save(path);
        }

        /// <summary>Replaces the fields by those of a file written by SaveLayoutToXml.</summary>
        public void RestoreLayoutFromXml(string path, OptionsLayoutBase options)
        {
            var doc = new XmlDocument();
            doc.Load(path);
            var fields = new List<PivotGridField>();
            foreach (XmlElement element in doc.DocumentElement.SelectNodes("Field"))
            {
                var field = new PivotGridField(element.GetAttribute("FieldName"), (PivotArea)Enum.Parse(typeof(PivotArea), element.GetAttribute("Area")));
                field.Caption = element.GetAttribute("Caption");
                field.CellFormat.FormatString = element.GetAttribute("FormatString");
                field.AreaIndex = int.Parse(element.GetAttribute("AreaIndex"), CultureInfo.InvariantCulture);
                fields.Add(field);
            }
            Fields.Clear();
            foreach (var field in fields) Fields.Add(field);
        }

        #endregion

        #region Table

        private static bool IsNumber(object value)
        {
            if (value == null || value is DBNull || value is bool || value is char) return false;
            var code = Type.GetTypeCode(value.GetType());
            return code >= TypeCode.SByte && code <= TypeCode.Decimal;
        }

        /// <summary>Orders values; texts that are dates (as the data adapters store the day) in date order.</summary>
        private static int CompareValues(object a, object b)
        {
            if (a == null || b == null) return a == null ? (b == null ? 0 : -1) : 1;
            DateTime da, db;
            if (a is string && b is string && DateTime.TryParse((string)a, out da) && DateTime.TryParse((string)b, out db)) return da.CompareTo(db);
            if (a.GetType() == b.GetType() && a is IComparable) return ((IComparable)a).CompareTo(b);
            return string.Compare(Convert.ToString(a, CultureInfo.CurrentCulture), Convert.ToString(b, CultureInfo.CurrentCulture), StringComparison.CurrentCulture);
        }

        private static string KeyOf(object[] values, int length)
        {
            return string.Join("\u0001", values.Take(length).Select(v => v == null ? "\u0002" : Convert.ToString(v, CultureInfo.InvariantCulture)));
        }

        /// <summary>One line of an axis: the values of its fields (fewer for a total) and whether it is a total.</summary>
        private sealed class AxisEntry
        {
            public object[] Values;
            public int Length;
            public bool IsTotal;
        }

        /// <summary>The distinct value combinations in order, each group of an outer field closed by its total, then the grand total.</summary>
        private static List<AxisEntry> BuildAxis(List<object[]> keys, int depth)
        {
            var entries = new List<AxisEntry>();
            var distinct = new List<object[]>();
            var seen = new HashSet<string>();
            if (depth > 0) foreach (var key in keys) if (seen.Add(KeyOf(key, depth))) distinct.Add(key);
            distinct.Sort((a, b) =>
            {
                for (int i = 0; i < depth; i++) { int c = CompareValues(a[i], b[i]); if (c != 0) return c; }
                return 0;
            });
            for (int i = 0; i < distinct.Count; i++)
            {
                entries.Add(new AxisEntry { Values = distinct[i], Length = depth });
                for (int level = depth - 1; level >= 1; level--)
                    if (i == distinct.Count - 1 || KeyOf(distinct[i], level) != KeyOf(distinct[i + 1], level))
                        entries.Add(new AxisEntry { Values = distinct[i], Length = level, IsTotal = true });
            }
            entries.Add(new AxisEntry { Values = new object[depth], Length = 0, IsTotal = true });
            return entries;
        }

        private static string Label(AxisEntry entry, int index)
        {
            if (entry.Length == 0) return index == 0 ? "Grand Total" : "";
            if (index >= entry.Length) return "";
            string text = Convert.ToString(entry.Values[index], CultureInfo.CurrentCulture);
            return entry.IsTotal && index == entry.Length - 1 ? text + " Total" : text;
        }

        private sealed class Sum
        {
            public decimal Total;
            public int Count;
            public bool Numeric = true;
        }

        /// <summary>
        /// The table as text: the first row holds the headers, then one row per row-axis entry. The first columns
        /// are the row fields, then one column per column-axis entry and data field. IsTotalRow marks total rows.
        /// </summary>
        internal List<string[]> BuildTable(out List<bool> isTotalRow)
        {
            var rowFields = GetFieldsByArea(PivotArea.RowArea);
            var columnFields = GetFieldsByArea(PivotArea.ColumnArea);
            var dataFields = GetFieldsByArea(PivotArea.DataArea);
            var list = _dataSource == null ? new object[0] : (IEnumerable)ListBindingHelper.GetList(_dataSource) ?? new object[0];
            var properties = _dataSource == null ? new PropertyDescriptorCollection(null) : ListBindingHelper.GetListItemProperties(_dataSource);
            Func<object, PivotGridField, object> read = (item, field) =>
            {
                var property = properties.Find(field.FieldName ?? "", true);
                object value = property == null ? null : property.GetValue(item);
                return value is DBNull ? null : value;
            };

            var rowKeys = new List<object[]>();
            var columnKeys = new List<object[]>();
            var sums = new Dictionary<string, Sum>();
            foreach (var item in list)
            {
                var rowKey = rowFields.Select(f => read(item, f)).ToArray();
                var columnKey = columnFields.Select(f => read(item, f)).ToArray();
                rowKeys.Add(rowKey);
                columnKeys.Add(columnKey);
                for (int d = 0; d < dataFields.Count; d++)
                {
                    object value = read(item, dataFields[d]);
                    if (value == null) continue;
                    for (int r = 0; r <= rowFields.Count; r++)
                        for (int c = 0; c <= columnFields.Count; c++)
                        {
                            string key = d + "\u0003" + r + KeyOf(rowKey, r) + "\u0003" + c + KeyOf(columnKey, c);
                            Sum sum;
                            if (!sums.TryGetValue(key, out sum)) sums[key] = sum = new Sum();
                            sum.Count++;
                            if (IsNumber(value)) sum.Total += Convert.ToDecimal(value, CultureInfo.InvariantCulture); else sum.Numeric = false;
                        }
                }
            }

            var rows = BuildAxis(rowKeys, rowFields.Count);
            var columns = BuildAxis(columnKeys, columnFields.Count);
            var table = new List<string[]>();
            isTotalRow = new List<bool> { false };
            var header = new List<string>();
            header.AddRange(rowFields.Count == 0 ? new[] { "" } : rowFields.Select(f => f.DisplayCaption));
            foreach (var column in columns)
                foreach (var data in dataFields)
                {
                    string name = columnFields.Count == 0 ? "" : string.Join(" | ", Enumerable.Range(0, Math.Max(1, column.Length)).Select(i => Label(column, i)));
                    header.Add(name.Length == 0 ? data.DisplayCaption : dataFields.Count > 1 ? name + " - " + data.DisplayCaption : name);
                }
            table.Add(header.ToArray());

            object[] previous = null;
            foreach (var row in rows)
            {
                var line = new List<string>();
                for (int i = 0; i < Math.Max(1, rowFields.Count); i++)
                {
                    bool repeated = !row.IsTotal && previous != null && i < row.Length - 1 && KeyOf(previous, i + 1) == KeyOf(row.Values, i + 1);
                    line.Add(repeated ? "" : Label(row, i));
                }
                previous = row.IsTotal ? null : row.Values;
                foreach (var column in columns)
                    for (int d = 0; d < dataFields.Count; d++)
                    {
                        Sum sum;
                        string key = d + "\u0003" + row.Length + KeyOf(row.Values, row.Length) + "\u0003" + column.Length + KeyOf(column.Values, column.Length);
                        line.Add(sums.TryGetValue(key, out sum) ? dataFields[d].CellFormat.GetDisplayText(sum.Numeric ? (object)sum.Total : sum.Count) : "");
                    }
                table.Add(line.ToArray());
                isTotalRow.Add(row.IsTotal);
            }
            return table;
        }

        private void ShowTable()
        {
            _refreshPending = false;
            if (IsDisposed) return;
            List<bool> totals;
            var table = BuildTable(out totals);
            _grid.Columns.Clear();
            for (int c = 0; c < table[0].Length; c++)
            {
                int index = _grid.Columns.Add("c" + c, table[0][c]);
                _grid.Columns[index].SortMode = DataGridViewColumnSortMode.NotSortable;
            }
            int rowFieldCount = Math.Max(1, GetFieldsByArea(PivotArea.RowArea).Count);
            if (_totalFont == null) _totalFont = new Font(Font, FontStyle.Bold);
            for (int r = 1; r < table.Count; r++)
            {
                int index = _grid.Rows.Add(table[r]);
                if (totals[r]) _grid.Rows[index].DefaultCellStyle.Font = _totalFont;
                for (int c = rowFieldCount; c < table[r].Length; c++) _grid.Rows[index].Cells[c].Style.Alignment = DataGridViewContentAlignment.MiddleRight;
            }
            ShowFieldStrip();
        }

        /// <summary>One button per field, grouped by area; its menu moves the field.</summary>
        private void ShowFieldStrip()
        {
            _strip.SuspendLayout();
            _strip.Controls.Clear();
            foreach (var area in new[] { PivotArea.FilterArea, PivotArea.ColumnArea, PivotArea.RowArea, PivotArea.DataArea })
            {
                _strip.Controls.Add(new Label { Text = area.ToString().Replace("Area", "") + ":", AutoSize = true, Margin = new Padding(6, 6, 0, 0) });
                foreach (var field in GetFieldsByArea(area))
                {
                    var button = new Button { Text = field.DisplayCaption, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, Tag = field };
                    button.Click += (s, e) => FieldMenu((PivotGridField)((Control)s).Tag).Show((Control)s, new Point(0, ((Control)s).Height));
                    _strip.Controls.Add(button);
                }
            }
            _strip.ResumeLayout();
        }

        private ContextMenuStrip FieldMenu(PivotGridField field)
        {
            var menu = new ContextMenuStrip();
            foreach (PivotArea area in Enum.GetValues(typeof(PivotArea)))
                if (area != field.Area)
                {
                    var target = area;
                    menu.Items.Add("→ " + area, null, (s, e) => { field.Area = target; field.AreaIndex = GetFieldsByArea(target).Count; });
                }
            menu.Items.Add("← Move left", null, (s, e) => MoveInArea(field, -1));
            menu.Items.Add("→ Move right", null, (s, e) => MoveInArea(field, 1));
            return menu;
        }

        private void MoveInArea(PivotGridField field, int step)
        {
            var fields = GetFieldsByArea(field.Area);
            int index = fields.IndexOf(field), other = index + step;
            if (other < 0 || other >= fields.Count) return;
            fields.RemoveAt(index);
            fields.Insert(other, field);
            for (int i = 0; i < fields.Count; i++) fields[i].AreaIndex = i;
        }

        #endregion
    }
}
