// Stand-in for DevExpress.XtraEditors.DateEdit with its repository item, editor buttons and mask, and for the calendar hit info.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Mask;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>
    /// A date field: the text shows the date in the format of Properties (DisplayFormat, EditFormat or the mask:
    /// "d" date, "g" date and time, "t" time, or a custom pattern) and takes a typed date when it is left or Enter
    /// is pressed; the button drops down a month calendar whose day click sets the date (keeping the time) and
    /// closes it, and Closed is raised whenever that calendar closes. Properties.MinValue is the earliest date taken.
    /// </summary>
    public class DateEdit : Control
    {
        private readonly TextBox _text = new TextBox { Dock = DockStyle.Fill };
        private readonly Button _button = new Button { Dock = DockStyle.Right, Width = 17, FlatStyle = FlatStyle.Flat, TabStop = false };
        private DateTime _value = DateTime.Today;
        private ToolStripDropDown _popup;
        private DevExpress.XtraScheduler.DateNavigator _calendar;

        public DateEdit()
        {
            Controls.Add(_text);
            Controls.Add(_button);
            Size = new Size(100, 20);
            Properties.Changed += (s, e) => { DateTime = _value; };
            _text.Leave += (s, e) => TakeText();
            _text.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) TakeText(); };
            _button.Click += (s, e) => DropDown();
            _button.Paint += (s, e) =>
            {
                int x = _button.Width / 2, y = _button.Height / 2;
                e.Graphics.FillPolygon(SystemBrushes.ControlText, new[] { new Point(x - 4, y - 2), new Point(x + 4, y - 2), new Point(x, y + 2) });
            };
            ShowValue();
        }

        public RepositoryItemDateEdit Properties { get; } = new RepositoryItemDateEdit();

        public event EventHandler<ClosedEventArgs> Closed;

        public DateTime DateTime
        {
            get { return _value; }
            set { _value = value < Properties.MinValue ? Properties.MinValue : value; ShowValue(); }
        }

        public object EditValue
        {
            get { return _value; }
            set { if (value is DateTime) DateTime = (DateTime)value; }
        }

        private string Pattern
        {
            get
            {
                string format = Properties.DisplayFormat.FormatString;
                if (format.Length == 0) format = Properties.EditFormat.FormatString;
                if (format.Length == 0) format = Properties.Mask.EditMask;
                var info = CultureInfo.CurrentCulture.DateTimeFormat;
                switch (format)
                {
                    case "": case "d": return info.ShortDatePattern;
                    case "g": return info.ShortDatePattern + " " + info.ShortTimePattern;
                    case "t": return info.ShortTimePattern;
                    default: return format;
                }
            }
        }

        private void ShowValue() { _text.Text = _value.ToString(Pattern, CultureInfo.CurrentCulture); }

        private void TakeText()
        {
            DateTime typed;
            if (DateTime.TryParse(_text.Text, CultureInfo.CurrentCulture, DateTimeStyles.None, out typed)) DateTime = typed;
            else ShowValue();
        }

        /// <summary>Shows the calendar, made once per editor and kept until the editor is disposed.</summary>
        private void DropDown()
        {
            if (_popup == null)
            {
                _calendar = new DevExpress.XtraScheduler.DateNavigator { Size = new Size(204, 152) };
                _popup = new ToolStripDropDown { Padding = Padding.Empty };
                _popup.Items.Add(new ToolStripControlHost(_calendar) { AutoSize = false, Size = _calendar.Size, Margin = Padding.Empty, Padding = Padding.Empty });
                _calendar.MouseClick += (s, e) =>
                {
                    var hit = _calendar.GetHitInfo(e);
                    if (hit.HitObject == null) return;
                    DateTime = hit.HitDate.Date + _value.TimeOfDay;
                    _popup.Close();
                };
                _popup.Closed += (s, e) => Closed?.Invoke(this, new ClosedEventArgs());
            }
            _calendar.DateTime = _value;
            _popup.Show(this, new Point(0, Height));
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && _popup != null) { _popup.Dispose(); _calendar.Dispose(); }
            base.Dispose(disposing);
        }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>The settings of a DateEdit; a change of format or MinValue is applied to the editor at once.</summary>
    public class RepositoryItemDateEdit : ISupportInitialize
    {
        private DateTime _minValue = DateTime.MinValue;
        internal event EventHandler Changed;

        public RepositoryItemDateEdit()
        {
            DisplayFormat.Changed += OnChanged;
            EditFormat.Changed += OnChanged;
            Mask.Changed += OnChanged;
        }

        private void OnChanged(object sender, EventArgs e) { Changed?.Invoke(this, EventArgs.Empty); }

        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public FormatInfo EditFormat { get; } = new FormatInfo();
        public MaskProperties Mask { get; } = new MaskProperties();
        public DateTime MinValue { get { return _minValue; } set { _minValue = value; OnChanged(this, EventArgs.Empty); } }
        public DefaultBoolean VistaDisplayMode { get; set; }
        public DefaultBoolean VistaEditTime { get; set; }
        public DefaultBoolean AllowNullInput { get; set; }
        public bool ShowToday { get; set; } = true;
        public bool ShowWeekNumbers { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public RepositoryItemTimeEdit VistaTimeProperties { get; } = new RepositoryItemTimeEdit();

        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RepositoryItemTimeEdit : ISupportInitialize
    {
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
        public MaskProperties Mask { get; } = new MaskProperties();
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class EditorButtonCollection : System.Collections.ObjectModel.Collection<EditorButton>
    {
        public void AddRange(EditorButton[] buttons) { foreach (var b in buttons) Add(b); }
    }
}

namespace DevExpress.XtraEditors.Mask
{
    public class MaskProperties
    {
        private string _editMask = "";
        internal event EventHandler Changed;
        public string EditMask { get { return _editMask; } set { _editMask = value ?? ""; Changed?.Invoke(this, EventArgs.Empty); } }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { Default, NoBorder }
    public enum ButtonPredefines { Combo, Clear }

    /// <summary>A button of an editor; the date editor always has its drop-down button.</summary>
    public class EditorButton
    {
        public EditorButton() { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; }
    }

    public class ClosedEventArgs : EventArgs { }
}

namespace DevExpress.XtraEditors.Calendar
{
    /// <summary>What a point of a calendar hits: HitObject is set (to the day) only on a day.</summary>
    public class CalendarHitInfo
    {
        internal CalendarHitInfo(DateTime? day) { HitObject = day; HitDate = day ?? DateTime.MinValue; }
        public object HitObject { get; }
        public DateTime HitDate { get; }
    }
}
