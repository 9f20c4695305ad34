// Stand-in for DevExpress.XtraScheduler's views, time scales, options, colour schemas and event arguments, and for DevExpress.XtraScheduler.Drawing.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.Utils.Menu;
using DevExpress.XtraScheduler.Drawing;

namespace DevExpress.XtraScheduler
{
    /// <summary>
    /// This stub has only the Timeline view type. The DevExpress enum also lists Day, Week, Month
    /// and other views.
    /// </summary>
    public enum SchedulerViewType { Timeline }
    /// <summary>
    /// This stub has only resource grouping. DevExpress also offers no grouping and grouping by
    /// date.
    /// </summary>
    public enum SchedulerGroupType { Resource }
    /// <summary>
    /// The DevExpress enum also has values for only recurring, only non-recurring and custom
    /// choices of appointments. This stub has only All and None.
    /// </summary>
    public enum UsedAppointmentType { All, None }
    /// <summary>
    /// The DevExpress enum also has a value that always shows the navigation buttons. This stub has
    /// only Auto and Never.
    /// </summary>
    public enum NavigationButtonVisibility { Auto, Never }

    public class SchedulerOptionsCustomization
    {
        public UsedAppointmentType AllowAppointmentCopy { get; set; }
        public UsedAppointmentType AllowAppointmentCreate { get; set; }
        public UsedAppointmentType AllowAppointmentDelete { get; set; }
        public UsedAppointmentType AllowAppointmentDrag { get; set; }
        public UsedAppointmentType AllowAppointmentDragBetweenResources { get; set; }
        public UsedAppointmentType AllowAppointmentResize { get; set; }
        public UsedAppointmentType AllowInplaceEditor { get; set; }
        public bool AllowAppointmentMultiSelect { get; set; }
    }

    public class NavigationButtonOptions { public NavigationButtonVisibility Visibility { get; set; } }
    public class ResourceHeaderOptions { public bool RotateCaption { get; set; } }

    public class SchedulerOptionsView
    {
        public NavigationButtonOptions NavigationButtons { get; } = new NavigationButtonOptions();
        public ResourceHeaderOptions ResourceHeaders { get; } = new ResourceHeaderOptions();
    }

    /// <summary>The colours of a resource's row: CellLight on working days, Cell on days off.</summary>
    public class SchedulerColorSchema
    {
        public Color Cell { get; set; }
        public Color CellBorder { get; set; }
        public Color CellBorderDark { get; set; }
        public Color CellLight { get; set; }
        public Color CellLightBorder { get; set; }
        public Color CellLightBorderDark { get; set; }
    }

    public class SchedulerColorSchemaCollection : Collection<SchedulerColorSchema> { }

    /// <summary>The stand-in shows only the timeline; the other views keep their settings.</summary>
    public class SimpleView
    {
        public bool Enabled { get; set; } = true;
    }

    public class TimeRuler { }
    public class TimeRulerCollection : Collection<TimeRuler> { }

    public class DayView : SimpleView
    {
        public TimeRulerCollection TimeRulers { get; } = new TimeRulerCollection();
    }

    public class SchedulerViewRepository
    {
        internal SchedulerViewRepository(SchedulerControl owner) { TimelineView = new TimelineView(owner); }
        public DayView DayView { get; } = new DayView();
        public DayView WorkWeekView { get; } = new DayView();
        public SimpleView WeekView { get; } = new SimpleView();
        public SimpleView MonthView { get; } = new SimpleView();
        public TimelineView TimelineView { get; }
    }

    public class TimelineViewAppearance
    {
        public AppearanceObject ResourceHeaderCaption { get; } = new AppearanceObject();
    }

    public class SelectionBarOptions { public bool Visible { get; set; } = true; }

    /// <summary>
    /// One row per visible resource (ResourcesPerPage rows fill the height), one column per unit of the finest
    /// enabled scale from the scheduler's Start on, a header row per enabled scale.
    /// </summary>
    public class TimelineView : SimpleView
    {
        private readonly SchedulerControl _owner;
        private int _resourcesPerPage;

        internal TimelineView(SchedulerControl owner) { _owner = owner; }

        public TimelineViewAppearance Appearance { get; } = new TimelineViewAppearance();
        public bool DateTimeScrollbarVisible { get; set; } = true;
        public int GroupSeparatorWidth { get; set; }
        public SelectionBarOptions SelectionBar { get; } = new SelectionBarOptions();
        public TimeScaleCollection Scales { get; } = new TimeScaleCollection();

        /// <summary>Rows shown at once; 0 shows all visible resources.</summary>
        public int ResourcesPerPage
        {
            get { return _resourcesPerPage; }
            set { _resourcesPerPage = Math.Max(0, value); _owner.Invalidate(); }
        }

        /// <summary>The days (units) the view shows, from Start to the last column that is at least partly visible.</summary>
        public TimeIntervalCollection GetVisibleIntervals()
        {
            var columns = _owner.Columns();
            var intervals = new TimeIntervalCollection();
            for (int i = 0; i + 1 < columns.Count; i++) intervals.Add(new TimeInterval(columns[i], columns[i + 1]));
            return intervals;
        }

        /// <summary>The enabled scales from coarse to fine; a day scale when none is enabled.</summary>
        internal List<TimeScale> EnabledScales()
        {
            var scales = new List<TimeScale>();
            foreach (var s in Scales) if (s.Enabled) scales.Add(s);
            scales.Sort((a, b) => b.Span.CompareTo(a.Span));
            if (scales.Count == 0) scales.Add(new TimeScaleDay());
            return scales;
        }
    }

    /// <summary>A unit of the timeline: Floor gives the unit that holds a time, Next the one after.</summary>
    public abstract class TimeScale
    {
        public bool Enabled { get; set; } = true;
        public string DisplayFormat { get; set; }
        public string DisplayName { get; set; }
        public string MenuCaption { get; set; }
        public int Width { get; set; } = 50;

        internal abstract TimeSpan Span { get; }
        internal abstract DateTime Floor(DateTime time);
        internal abstract DateTime Next(DateTime unit);
        internal virtual string DefaultFormat { get { return "d"; } }

        internal string Caption(DateTime unit)
        {
            return unit.ToString(string.IsNullOrEmpty(DisplayFormat) ? DefaultFormat : DisplayFormat, CultureInfo.CurrentCulture);
        }
    }

    public class TimeScaleCollection : Collection<TimeScale> { }

    public class TimeScaleYear : TimeScale
    {
        internal override TimeSpan Span { get { return TimeSpan.FromDays(365); } }
        internal override DateTime Floor(DateTime t) { return new DateTime(t.Year, 1, 1); }
        internal override DateTime Next(DateTime u) { return u.AddYears(1); }
        internal override string DefaultFormat { get { return "yyyy"; } }
    }

    public class TimeScaleQuarter : TimeScale
    {
        internal override TimeSpan Span { get { return TimeSpan.FromDays(91); } }
        internal override DateTime Floor(DateTime t) { return new DateTime(t.Year, (t.Month - 1) / 3 * 3 + 1, 1); }
        internal override DateTime Next(DateTime u) { return u.AddMonths(3); }
        internal override string DefaultFormat { get { return "MMM yyyy"; } }
    }

    public class TimeScaleMonth : TimeScale
    {
        internal override TimeSpan Span { get { return TimeSpan.FromDays(30); } }
        internal override DateTime Floor(DateTime t) { return new DateTime(t.Year, t.Month, 1); }
        internal override DateTime Next(DateTime u) { return u.AddMonths(1); }
        internal override string DefaultFormat { get { return "MMMM yyyy"; } }
    }

    public class TimeScaleWeek : TimeScale
    {
        internal override TimeSpan Span { get { return TimeSpan.FromDays(7); } }
        internal override DateTime Floor(DateTime t)
        {
            int back = ((int)t.DayOfWeek - (int)CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek + 7) % 7;
            return t.Date.AddDays(-back);
        }
        internal override DateTime Next(DateTime u) { return u.AddDays(7); }
    }

    public class TimeScaleDay : TimeScale
    {
        public TimeScaleDay() { Width = 21; }
        internal override TimeSpan Span { get { return TimeSpan.FromDays(1); } }
        internal override DateTime Floor(DateTime t) { return t.Date; }
        internal override DateTime Next(DateTime u) { return u.AddDays(1); }
        internal override string DefaultFormat { get { return "dd"; } }
    }

    public class TimeScaleHour : TimeScale
    {
        internal override TimeSpan Span { get { return TimeSpan.FromHours(1); } }
        internal override DateTime Floor(DateTime t) { return t.Date.AddHours(t.Hour); }
        internal override DateTime Next(DateTime u) { return u.AddHours(1); }
        internal override string DefaultFormat { get { return "HH:mm"; } }
    }

    public class TimeScaleFixedInterval : TimeScale
    {
        public TimeSpan Value { get; set; } = TimeSpan.FromMinutes(15);
        internal override TimeSpan Span { get { return Value; } }
        internal override DateTime Floor(DateTime t) { return new DateTime(t.Ticks - t.Ticks % Math.Max(1, Value.Ticks)); }
        internal override DateTime Next(DateTime u) { return u + Value; }
        internal override string DefaultFormat { get { return "HH:mm"; } }
    }

    /// <summary>Raised to let the program draw an appointment (or its background) itself; Handled skips the own drawing.</summary>
    public class CustomDrawObjectEventArgs : EventArgs
    {
        internal CustomDrawObjectEventArgs(object objectInfo, Rectangle bounds, GraphicsCache cache)
        {
            ObjectInfo = objectInfo; Bounds = bounds; Cache = cache;
        }
        public object ObjectInfo { get; }
        public Rectangle Bounds { get; }
        public GraphicsCache Cache { get; }
        public Graphics Graphics { get { return Cache.Graphics; } }
        public bool Handled { get; set; }
    }

    /// <summary>Raised before an appointment is opened for editing; Handled keeps the stand-in's own (empty) editor away.</summary>
    public class AppointmentFormEventArgs : EventArgs
    {
        internal AppointmentFormEventArgs(Appointment appointment) { Appointment = appointment; }
        public Appointment Appointment { get; }
        public bool Handled { get; set; }
    }

    /// <summary>Raised before the scheduler's own popup menu is shown; an emptied menu is not shown.</summary>
    public class PreparePopupMenuEventArgs : EventArgs
    {
        internal PreparePopupMenuEventArgs(DXPopupMenu menu) { Menu = menu; }
        public DXPopupMenu Menu { get; }
    }
}

namespace DevExpress.XtraScheduler.Drawing
{
    /// <summary>What is being drawn: the appointment and the appearance (font) it is drawn with.</summary>
    public class AppointmentViewInfo
    {
        internal AppointmentViewInfo(Appointment appointment, AppearanceObject appearance) { Appointment = appointment; Appearance = appearance; }
        public Appointment Appointment { get; }
        public AppearanceObject Appearance { get; }
    }

    public class TimeLineAppointmentViewInfo : AppointmentViewInfo
    {
        internal TimeLineAppointmentViewInfo(Appointment appointment, AppearanceObject appearance) : base(appointment, appearance) { }
    }
}
