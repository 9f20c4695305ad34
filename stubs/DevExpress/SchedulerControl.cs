// Stand-in for DevExpress.XtraScheduler.SchedulerControl: a timeline of a storage's appointments, one row per resource.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.Utils.Menu;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraScheduler.Drawing;

namespace DevExpress.XtraScheduler
{
    /// <summary>
    /// Shows the timeline view: the rows are the visible resources (ResourcesPerPage at a time, a scroll bar for
    /// the rest), the columns the units of the finest enabled scale from Start on; each appointment is a bar in its
    /// resource's row, overlapping ones stacked. CustomDrawAppointmentBackground and CustomDrawAppointment let the
    /// program draw the bars. Clicking or dragging over a row's cells selects a resource and an interval; a double
    /// click on a bar raises EditAppointmentFormShowing; a right click raises PreparePopupMenu and then shows the
    /// scheduler's own menu if it still has items, else the ContextMenuStrip. Days in Holidays and weekends get the
    /// Cell colour of the row's colour schema, other days CellLight.
    /// </summary>
    public class SchedulerControl : Control, ISupportInitialize
    {
        private const int ResourceHeaderWidth = 150;
        private readonly VScrollBar _rows = new VScrollBar { Dock = DockStyle.Right, Visible = false };
        private readonly List<KeyValuePair<Rectangle, Appointment>> _bars = new List<KeyValuePair<Rectangle, Appointment>>();
        private SchedulerStorage _storage;
        private DateTime _start = DateTime.Today;
        private Resource _selectedResource;
        private DateTime _selectionStart, _selectionEnd, _anchor;
        private bool _selecting;

        public SchedulerControl()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.Selectable, true);
            Views = new SchedulerViewRepository(this);
            _rows.ValueChanged += (s, e) => Invalidate();
            Controls.Add(_rows);
        }

        /// <summary>
        /// ActiveViewType is only stored: this stub always draws the timeline, whereas the real
        /// control switches to the view the property names.
        /// </summary>
        public SchedulerViewType ActiveViewType { get; set; }
        /// <summary>
        /// Stored but never read, so no border is drawn for any value, unlike the real control,
        /// which draws the border this property selects.
        /// </summary>
        public BorderStyles BorderStyle { get; set; }
        /// <summary>
        /// GroupType is stored but ignored: rows are always one per visible resource, while the
        /// real control groups by resource, by date or not at all, as this property says.
        /// </summary>
        public SchedulerGroupType GroupType { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        /// <summary>
        /// Nothing here reads these options, so appointments cannot be dragged or resized, which
        /// the real control allows by default.
        /// </summary>
        public SchedulerOptionsCustomization OptionsCustomization { get; } = new SchedulerOptionsCustomization();
        public SchedulerOptionsView OptionsView { get; } = new SchedulerOptionsView();
        public SchedulerColorSchemaCollection ResourceColorSchemas { get; } = new SchedulerColorSchemaCollection();
        public SchedulerViewRepository Views { get; }
        public TimelineView TimelineView { get { return Views.TimelineView; } }
        /// <summary>Days off besides the weekend, drawn like the weekend here and in a DateNavigator that uses this control.</summary>
        public List<DateTime> Holidays { get; } = new List<DateTime>();
        /// <summary>Shown on a right click when the scheduler's own menu is empty (hides the base property so that it is not shown twice).</summary>
        public new ContextMenuStrip ContextMenuStrip { get; set; }

        public event EventHandler<CustomDrawObjectEventArgs> CustomDrawAppointment;
        public event EventHandler<CustomDrawObjectEventArgs> CustomDrawAppointmentBackground;
        public event EventHandler<AppointmentFormEventArgs> EditAppointmentFormShowing;
        public event EventHandler<PreparePopupMenuEventArgs> PreparePopupMenu;

        public SchedulerStorage Storage
        {
            get { return _storage; }
            set
            {
                if (_storage != null) _storage.Changed -= OnStorageChanged;
                _storage = value;
                if (_storage != null) _storage.Changed += OnStorageChanged;
                _selectedResource = null;
                Invalidate();
            }
        }

        public DateTime Start
        {
            get { return _start; }
            set { _start = value; Invalidate(); }
        }

        /// <summary>The resource of the selected cells; the first visible one before any selection.</summary>
        public Resource SelectedResource
        {
            get
            {
                var rows = VisibleResources();
                if (_selectedResource != null && rows.Contains(_selectedResource)) return _selectedResource;
                return rows.Count > 0 ? rows[0] : Resource.Empty;
            }
        }

        /// <summary>The selected cells' span; the first column before any selection.</summary>
        public TimeInterval SelectedInterval
        {
            get
            {
                if (_selectionEnd > _selectionStart) return new TimeInterval(_selectionStart, _selectionEnd);
                var columns = Columns();
                return new TimeInterval(columns[0], columns[1]);
            }
        }

        /// <summary>
        /// These do nothing here; each property change repaints at once through Invalidate.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }

        private void OnStorageChanged(object sender, EventArgs e) { Invalidate(); }

        private TimeScale Finest { get { var scales = TimelineView.EnabledScales(); return scales[scales.Count - 1]; } }
        private int HeaderHeight { get { return TimelineView.EnabledScales().Count * (Font.Height + 6); } }
        private int GridWidth { get { return Math.Max(0, ClientSize.Width - ResourceHeaderWidth - (_rows.Visible ? _rows.Width : 0)); } }

        /// <summary>The column boundaries: Start's unit and the following ones, enough to fill the width.</summary>
        internal List<DateTime> Columns()
        {
            var scale = Finest;
            int count = Math.Max(1, (GridWidth + scale.Width - 1) / Math.Max(1, scale.Width));
            var columns = new List<DateTime> { scale.Floor(_start) };
            for (int i = 0; i < count; i++) columns.Add(scale.Next(columns[i]));
            return columns;
        }

        private List<Resource> VisibleResources()
        {
            var rows = new List<Resource>();
            if (_storage != null) foreach (var r in _storage.Resources.Items()) if (r.Visible) rows.Add(r);
            return rows;
        }

        private int RowsPerPage(int count)
        {
            int perPage = TimelineView.ResourcesPerPage;
            return perPage > 0 ? perPage : Math.Max(1, count);
        }

        private int RowHeight(int count) { return Math.Max(20, (ClientSize.Height - HeaderHeight) / RowsPerPage(count)); }

        private int X(DateTime time, List<DateTime> columns)
        {
            int width = Finest.Width;
            for (int i = 0; i + 1 < columns.Count; i++)
                if (time < columns[i + 1])
                {
                    double part = time <= columns[i] ? 0 : (time - columns[i]).TotalMilliseconds / (columns[i + 1] - columns[i]).TotalMilliseconds;
                    return ResourceHeaderWidth + (int)Math.Round((i + part) * width);
                }
            return ResourceHeaderWidth + (columns.Count - 1) * width;
        }

        private bool IsDayOff(DateTime day)
        {
            return Finest.Span <= TimeSpan.FromDays(1)
                && (day.DayOfWeek == DayOfWeek.Saturday || day.DayOfWeek == DayOfWeek.Sunday || Holidays.Contains(day.Date));
        }

        /// <summary>Sets the scroll bar for the rows and gives the first shown row.</summary>
        private int FirstRow(int count)
        {
            int perPage = RowsPerPage(count);
            bool needed = count > perPage;
            if (_rows.Visible != needed) _rows.Visible = needed;
            if (!needed) return 0;
            _rows.Maximum = count - 1;
            _rows.LargeChange = perPage;
            if (_rows.Value > count - perPage) _rows.Value = count - perPage;
            return _rows.Value;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            g.Clear(SystemColors.Window);
            var resources = VisibleResources();
            int first = FirstRow(resources.Count), perPage = RowsPerPage(resources.Count);
            int rowHeight = RowHeight(resources.Count), top = HeaderHeight, width = Finest.Width;
            var columns = Columns();
            var selected = SelectedInterval;
            var selectedResource = SelectedResource;
            var cache = new GraphicsCache(g);
            var captionAppearance = TimelineView.Appearance.ResourceHeaderCaption;
            var captionFormat = new StringFormat { LineAlignment = StringAlignment.Center };
            captionFormat.Alignment = captionAppearance.TextOptions.HAlignment == HorzAlignment.Near ? StringAlignment.Near : StringAlignment.Center;
            if (captionAppearance.TextOptions.WordWrap != WordWrap.Wrap) captionFormat.FormatFlags |= StringFormatFlags.NoWrap;
            var appointments = _storage == null ? new List<Appointment>() : _storage.Appointments.Items();
            _bars.Clear();

            for (int r = 0; r < perPage && first + r < resources.Count; r++)
            {
                var resource = resources[first + r];
                var row = new Rectangle(ResourceHeaderWidth, top + r * rowHeight, columns.Count * width, rowHeight);
                var schema = ResourceColorSchemas.Count > 0 ? ResourceColorSchemas[(first + r) % ResourceColorSchemas.Count] : null;
                for (int c = 0; c + 1 < columns.Count; c++)
                {
                    var cell = new Rectangle(ResourceHeaderWidth + c * width, row.Top, width, rowHeight);
                    Color fill = schema == null ? (IsDayOff(columns[c]) ? SystemColors.Control : SystemColors.Window)
                                                : (IsDayOff(columns[c]) ? schema.Cell : schema.CellLight);
                    if (resource == selectedResource && columns[c] >= selected.Start && columns[c] < selected.End) fill = SystemColors.Highlight;
                    using (var brush = new SolidBrush(fill)) g.FillRectangle(brush, cell);
                    using (var pen = new Pen(schema == null || schema.CellLightBorder.IsEmpty ? Color.LightGray : schema.CellLightBorder))
                        g.DrawRectangle(pen, cell);
                }
                DrawAppointments(g, cache, resource, row, columns, appointments);
                var header = new Rectangle(0, row.Top, ResourceHeaderWidth, rowHeight);
                g.FillRectangle(SystemBrushes.Control, header);
                g.DrawRectangle(SystemPens.ControlDark, header);
                using (var brush = new SolidBrush(ForeColor))
                    g.DrawString(resource.Caption, captionAppearance.Font, brush, Rectangle.Inflate(header, -4, -2), captionFormat);
            }
            DrawScaleHeaders(g, columns);
        }

        private void DrawAppointments(Graphics g, GraphicsCache cache, Resource resource, Rectangle row, List<DateTime> columns, List<Appointment> appointments)
        {
            DateTime from = columns[0], to = columns[columns.Count - 1];
            var mine = appointments.FindAll(a => Equals(Convert.ToString(a.ResourceId), Convert.ToString(resource.Id)) && a.Start < to && a.End > from);
            mine.Sort((a, b) => a.Start.CompareTo(b.Start));
            var laneEnds = new List<DateTime>();
            var lanes = new int[mine.Count];
            for (int i = 0; i < mine.Count; i++)
            {
                int lane = laneEnds.FindIndex(end => end <= mine[i].Start);
                if (lane < 0) { lane = laneEnds.Count; laneEnds.Add(mine[i].End); } else laneEnds[lane] = mine[i].End;
                lanes[i] = lane;
            }
            int height = Math.Min(Font.Height + 10, (row.Height - 4) / Math.Max(1, laneEnds.Count));
            var appearance = new AppearanceObject { Font = Font };
            for (int i = 0; i < mine.Count; i++)
            {
                int x1 = X(mine[i].Start, columns), x2 = X(mine[i].End, columns);
                var bounds = new Rectangle(x1 + 1, row.Top + 2 + lanes[i] * height, Math.Max(3, x2 - x1 - 2), height - 2);
                _bars.Add(new KeyValuePair<Rectangle, Appointment>(bounds, mine[i]));
                var info = new TimeLineAppointmentViewInfo(mine[i], appearance);
                var state = g.Save();
                g.SetClip(row);
                var background = new CustomDrawObjectEventArgs(info, bounds, cache);
                CustomDrawAppointmentBackground?.Invoke(this, background);
                if (!background.Handled) { g.FillRectangle(Brushes.White, bounds); g.DrawRectangle(Pens.Gray, bounds); }
                var content = new CustomDrawObjectEventArgs(info, bounds, cache);
                CustomDrawAppointment?.Invoke(this, content);
                if (!content.Handled) g.DrawString(mine[i].Subject, Font, Brushes.Black, bounds, new StringFormat { LineAlignment = StringAlignment.Center, FormatFlags = StringFormatFlags.NoWrap });
                g.Restore(state);
            }
        }

        private void DrawScaleHeaders(Graphics g, List<DateTime> columns)
        {
            var scales = TimelineView.EnabledScales();
            int height = Font.Height + 6;
            g.FillRectangle(SystemBrushes.Control, 0, 0, ClientSize.Width, scales.Count * height);
            var format = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center, FormatFlags = StringFormatFlags.NoWrap };
            using (var brush = new SolidBrush(ForeColor))
                for (int level = 0; level < scales.Count; level++)
                {
                    var scale = scales[level];
                    for (int c = 0; c + 1 < columns.Count;)
                    {
                        DateTime unit = scale.Floor(columns[c]), next = scale.Next(unit);
                        int end = c + 1;
                        while (end + 1 < columns.Count && columns[end] < next) end++;
                        var cell = Rectangle.FromLTRB(X(columns[c], columns), level * height, X(columns[end], columns), (level + 1) * height);
                        g.DrawRectangle(SystemPens.ControlDark, cell);
                        g.DrawString(scale.Caption(unit), Font, brush, cell, format);
                        c = end;
                    }
                }
        }

        private Appointment AppointmentAt(Point p)
        {
            for (int i = _bars.Count - 1; i >= 0; i--) if (_bars[i].Key.Contains(p)) return _bars[i].Value;
            return null;
        }

        /// <summary>The resource and column under a point, or false outside the cells.</summary>
        private bool CellAt(Point p, out Resource resource, out DateTime start, out DateTime end)
        {
            resource = null; start = end = DateTime.MinValue;
            var resources = VisibleResources();
            int first = FirstRow(resources.Count), rowHeight = RowHeight(resources.Count);
            if (p.X < ResourceHeaderWidth || p.Y < HeaderHeight) return false;
            int row = first + (p.Y - HeaderHeight) / rowHeight, column = (p.X - ResourceHeaderWidth) / Finest.Width;
            var columns = Columns();
            if (row >= resources.Count || row >= first + RowsPerPage(resources.Count) || column + 1 >= columns.Count) return false;
            resource = resources[row]; start = columns[column]; end = columns[column + 1];
            return true;
        }

        /// <summary>
        /// A press or drag over cells only selects; unlike the real control, no appointment is ever
        /// moved or resized by the mouse.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            Resource resource; DateTime start, end;
            if (!CellAt(e.Location, out resource, out start, out end)) return;
            bool inSelection = resource == _selectedResource && start >= _selectionStart && end <= _selectionEnd;
            if (e.Button == MouseButtons.Right && inSelection) return;
            _selectedResource = resource; _anchor = _selectionStart = start; _selectionEnd = end;
            _selecting = e.Button == MouseButtons.Left;
            Invalidate();
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            Resource resource; DateTime start, end;
            if (!_selecting || !CellAt(e.Location, out resource, out start, out end) || resource != _selectedResource) return;
            var scale = Finest;
            _selectionStart = start < _anchor ? start : _anchor;
            _selectionEnd = start < _anchor ? scale.Next(_anchor) : end;
            Invalidate();
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            _selecting = false;
            if (e.Button != MouseButtons.Right) return;
            var appointment = AppointmentAt(e.Location);
            // The scheduler's own menu holds only Open, and only over a bar, whereas the real
            // control's default menu also has items such as New Appointment; over empty cells the
            // menu stays empty unless a PreparePopupMenu handler adds items.
            var menu = new DXPopupMenu();
            if (appointment != null) menu.Items.Add(new DXMenuItem("Open", (s, a) => ShowEditForm(appointment)));
            PreparePopupMenu?.Invoke(this, new PreparePopupMenuEventArgs(menu));
            if (menu.Items.Count > 0) menu.ToContextMenuStrip().Show(this, e.Location);
            else ContextMenuStrip?.Show(this, e.Location);
        }

        /// <summary>
        /// A double click on an empty cell does nothing in this stub, while the real control opens
        /// a form for a new appointment there.
        /// </summary>
        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            var appointment = e.Button == MouseButtons.Left ? AppointmentAt(e.Location) : null;
            if (appointment != null) ShowEditForm(appointment);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (_rows.Visible)
                _rows.Value = Math.Max(0, Math.Min(_rows.Maximum - _rows.LargeChange + 1, _rows.Value - Math.Sign(e.Delta)));
        }

        /// <summary>
        /// Only the event is raised. The real control goes on to show its appointment edit form
        /// unless a handler sets Handled, but this stub never shows any form.
        /// </summary>
        private void ShowEditForm(Appointment appointment)
        {
            EditAppointmentFormShowing?.Invoke(this, new AppointmentFormEventArgs(appointment));
        }
    }
}
