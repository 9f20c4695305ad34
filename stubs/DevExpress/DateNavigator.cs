// Stand-in for DevExpress.XtraScheduler.DateNavigator: month calendars whose days are selected by the mouse or by code.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Calendar;

namespace DevExpress.XtraScheduler
{
    /// <summary>The selected days, kept in order and without repeats.</summary>
    public class DateNavigatorSelection
    {
        private readonly SortedSet<DateTime> _days = new SortedSet<DateTime>();
        internal event EventHandler Changed;

        public void Clear() { _days.Clear(); Changed?.Invoke(this, EventArgs.Empty); }
        public void Add(DateTime day) { _days.Add(day.Date); Changed?.Invoke(this, EventArgs.Empty); }
        internal int Count { get { return _days.Count; } }
        internal DateTime Min { get { return _days.Min; } }
        internal DateTime Max { get { return _days.Max; } }
        internal bool Contains(DateTime day) { return _days.Contains(day.Date); }
    }

    /// <summary>
    /// As many months as fit, from the month of DateTime on; arrows in the first and last month's title page by a
    /// month. A click on a day selects that day (and raises MouseClick after it), DateTime = a day selects it too.
    /// Weekends and the Holidays of the SchedulerControl are drawn red.
    /// </summary>
    public class DateNavigator : Control, ISupportInitialize
    {
        private const int CellWidth = 28, CellHeight = 18;
        private DateTime _firstMonth = new DateTime(DateTime.Today.Year, DateTime.Today.Month, 1);
        private DateTime _dateTime = DateTime.Today;

        public DateNavigator()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint, true);
            Selection.Changed += (s, e) => Invalidate();
            Selection.Add(_dateTime);
        }

        public DateNavigatorSelection Selection { get; } = new DateNavigatorSelection();
        /// <summary>
        /// LookAndFeel is kept but never read; drawing always uses system colours in this stub,
        /// unlike DevExpress, which paints the control in the chosen skin or style.
        /// </summary>
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        /// <summary>
        /// ShowTodayButton is stored but no Today button is ever drawn or handled here, whereas in
        /// DevExpress a true value shows a Today button under the calendar.
        /// </summary>
        public bool ShowTodayButton { get; set; } = true;
        public SchedulerControl SchedulerControl { get; set; }

        public DateTime DateTime
        {
            get { return _dateTime; }
            set
            {
                _dateTime = value.Date;
                _firstMonth = new DateTime(value.Year, value.Month, 1);
                Selection.Clear();
                Selection.Add(_dateTime);
            }
        }

        public DateTime SelectionStart { get { return Selection.Count > 0 ? Selection.Min : _dateTime; } }
        public DateTime SelectionEnd { get { return Selection.Count > 0 ? Selection.Max : _dateTime; } }

        public void BeginInit() { }
        public void EndInit() { }

        private Size MonthSize { get { return new Size(7 * CellWidth + 8, 8 * CellHeight + 8); } }
        private int MonthColumns { get { return Math.Max(1, ClientSize.Width / MonthSize.Width); } }
        private int MonthRows { get { return Math.Max(1, ClientSize.Height / MonthSize.Height); } }
        private int FirstDayOffset(DateTime month)
        {
            return ((int)month.DayOfWeek - (int)CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek + 7) % 7;
        }

        private Rectangle MonthBounds(int index)
        {
            var size = MonthSize;
            return new Rectangle(index % MonthColumns * size.Width + 4, index / MonthColumns * size.Height + 4, size.Width - 8, size.Height - 8);
        }

        private Rectangle DayBounds(Rectangle month, int cell)
        {
            return new Rectangle(month.Left + cell % 7 * CellWidth, month.Top + (cell / 7 + 2) * CellHeight, CellWidth, CellHeight);
        }

        public CalendarHitInfo GetHitInfo(MouseEventArgs e)
        {
            for (int m = 0; m < MonthColumns * MonthRows; m++)
            {
                DateTime month = _firstMonth.AddMonths(m);
                int offset = FirstDayOffset(month), days = DateTime.DaysInMonth(month.Year, month.Month);
                for (int d = 0; d < days; d++)
                    if (DayBounds(MonthBounds(m), offset + d).Contains(e.Location)) return new CalendarHitInfo(month.AddDays(d));
            }
            return new CalendarHitInfo(null);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                Rectangle first = MonthBounds(0), last = MonthBounds(MonthColumns - 1);
                if (new Rectangle(first.Left, first.Top, CellWidth, CellHeight).Contains(e.Location)) { _firstMonth = _firstMonth.AddMonths(-1); Invalidate(); }
                else if (new Rectangle(last.Right - CellWidth, last.Top, CellWidth, CellHeight).Contains(e.Location)) { _firstMonth = _firstMonth.AddMonths(1); Invalidate(); }
                else
                {
                    var hit = GetHitInfo(e);
                    // A click always replaces the selection with that one day in this stub;
                    // DevExpress also lets the user drag across days to select a range.
                    if (hit.HitObject != null) { _dateTime = hit.HitDate; Selection.Clear(); Selection.Add(hit.HitDate); }
                }
            }
            base.OnMouseDown(e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            g.Clear(SystemColors.Window);
            var names = CultureInfo.CurrentCulture.DateTimeFormat.ShortestDayNames;
            int firstDay = (int)CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek;
            var center = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center };
            var holidays = SchedulerControl != null ? SchedulerControl.Holidays : new List<DateTime>();
            using (var bold = new Font(Font, FontStyle.Bold))
                for (int m = 0; m < MonthColumns * MonthRows; m++)
                {
                    var bounds = MonthBounds(m);
                    DateTime month = _firstMonth.AddMonths(m);
                    var title = new Rectangle(bounds.Left, bounds.Top, bounds.Width, CellHeight);
                    g.FillRectangle(SystemBrushes.Control, title);
                    g.DrawString(month.ToString("MMMM yyyy", CultureInfo.CurrentCulture), bold, SystemBrushes.ControlText, title, center);
                    if (m == 0) g.DrawString("<", bold, SystemBrushes.ControlText, new Rectangle(title.Left, title.Top, CellWidth, CellHeight), center);
                    if (m == MonthColumns - 1) g.DrawString(">", bold, SystemBrushes.ControlText, new Rectangle(title.Right - CellWidth, title.Top, CellWidth, CellHeight), center);
                    for (int c = 0; c < 7; c++)
                        g.DrawString(names[(firstDay + c) % 7], Font, SystemBrushes.GrayText, new Rectangle(bounds.Left + c * CellWidth, bounds.Top + CellHeight, CellWidth, CellHeight), center);
                    int offset = FirstDayOffset(month), days = DateTime.DaysInMonth(month.Year, month.Month);
                    for (int d = 0; d < days; d++)
                    {
                        DateTime day = month.AddDays(d);
                        var cell = DayBounds(bounds, offset + d);
                        bool selected = Selection.Contains(day);
                        bool off = day.DayOfWeek == DayOfWeek.Saturday || day.DayOfWeek == DayOfWeek.Sunday || holidays.Contains(day);
                        if (selected) g.FillRectangle(SystemBrushes.Highlight, cell);
                        if (day == DateTime.Today) g.DrawRectangle(Pens.OrangeRed, cell.X, cell.Y, cell.Width - 1, cell.Height - 1);
                        Brush brush = selected ? SystemBrushes.HighlightText : off ? Brushes.Red : SystemBrushes.ControlText;
                        g.DrawString(day.Day.ToString(CultureInfo.CurrentCulture), holidays.Contains(day) ? bold : Font, brush, cell, center);
                    }
                }
        }
    }
}
