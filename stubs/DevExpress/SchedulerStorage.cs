// Stand-in for DevExpress.XtraScheduler's storage: SchedulerStorage, appointments and resources bound to a data source through mappings.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.Windows.Forms;

namespace DevExpress.XtraScheduler
{
    /// <summary>
    /// The DevExpress enum has more value types than String and Integer; this stub has only these
    /// two, and the custom field indexer converts values to just one of them.
    /// </summary>
    public enum FieldValueType { String, Integer }

    /// <summary>The appointments and the resources of a scheduler; Changed is raised when their data change.</summary>
    public class SchedulerStorage : Component
    {
        internal event EventHandler Changed;

        public SchedulerStorage()
        {
            Appointments = new AppointmentStorage(this);
            Resources = new ResourceStorage(this);
        }

        public AppointmentStorage Appointments { get; }
        public ResourceStorage Resources { get; }

        internal void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }
    }

    /// <summary>A data source (DataTable, DataView, BindingSource or list) whose rows the storage reads through mappings.</summary>
    public abstract class BoundStorage
    {
        private object _dataSource;
        private IBindingList _watched;

        internal BoundStorage(SchedulerStorage owner) { Owner = owner; }
        internal SchedulerStorage Owner { get; }

        public object DataSource
        {
            get { return _dataSource; }
            set
            {
                if (_watched != null) _watched.ListChanged -= OnListChanged;
                _dataSource = value;
                _watched = value == null ? null : ListBindingHelper.GetList(value) as IBindingList;
                if (_watched != null) _watched.ListChanged += OnListChanged;
                Owner.OnChanged();
            }
        }

        private void OnListChanged(object sender, ListChangedEventArgs e) { Owner.OnChanged(); }

        /// <summary>The rows of the data source (a DataRow for a row of a table, else the list item).</summary>
        internal IEnumerable<object> Rows()
        {
            var list = _dataSource == null ? null : ListBindingHelper.GetList(_dataSource) as IEnumerable;
            if (list == null) yield break;
            foreach (var item in list)
            {
                var view = item as DataRowView;
                yield return view != null ? view.Row : item;
            }
        }

        /// <summary>The value of a row's member; DBNull and unknown members give Nothing.</summary>
        internal static object Read(object row, string member)
        {
            if (row == null || string.IsNullOrEmpty(member)) return null;
            object value = null;
            var dataRow = row as DataRow;
            if (dataRow != null)
            {
                if (dataRow.RowState != DataRowState.Deleted && dataRow.RowState != DataRowState.Detached && dataRow.Table.Columns.Contains(member))
                    value = dataRow[member];
            }
            else
            {
                var property = TypeDescriptor.GetProperties(row).Find(member, true);
                if (property != null) value = property.GetValue(row);
            }
            return value is DBNull ? null : value;
        }
    }

    public class AppointmentMappingInfo
    {
        public string Subject { get; set; }
        public string Description { get; set; }
        public string Start { get; set; }
        public string End { get; set; }
        public string AllDay { get; set; }
        public string ResourceId { get; set; }
    }

    public class AppointmentCustomFieldMapping
    {
        public AppointmentCustomFieldMapping(string name, string member, FieldValueType valueType)
        {
            Name = name; Member = member; ValueType = valueType;
        }
        public string Name { get; }
        public string Member { get; set; }
        public FieldValueType ValueType { get; }
    }

    public class AppointmentCustomFieldMappingCollection : Collection<AppointmentCustomFieldMapping>
    {
        public AppointmentCustomFieldMapping this[string name]
        {
            get { foreach (var m in this) if (m.Name == name) return m; return null; }
        }
    }

    public class AppointmentStorage : BoundStorage
    {
        internal AppointmentStorage(SchedulerStorage owner) : base(owner) { }

        public AppointmentMappingInfo Mappings { get; } = new AppointmentMappingInfo();
        public AppointmentCustomFieldMappingCollection CustomFieldMappings { get; } = new AppointmentCustomFieldMappingCollection();

        internal List<Appointment> Items()
        {
            var items = new List<Appointment>();
            foreach (var row in Rows()) items.Add(new Appointment(this, row));
            return items;
        }
    }

    /// <summary>An appointment: a row of the appointment data source read through the storage's mappings.</summary>
    public class Appointment
    {
        private readonly AppointmentStorage _storage;
        private readonly object _row;

        internal Appointment(AppointmentStorage storage, object row)
        {
            _storage = storage;
            _row = row;
            CustomFields = new CustomFieldCollection(this);
        }

        internal object Row { get { return _row; } }
        private object Read(string member) { return BoundStorage.Read(_row, member); }

        /// <summary>
        /// The appointment properties here have only getters and are read afresh from the mapped
        /// row on each access. In DevExpress, Subject, Description, Start, End and AllDay can also
        /// be set.
        /// </summary>
        public string Subject { get { return Convert.ToString(Read(_storage.Mappings.Subject)); } }
        public string Description { get { return Convert.ToString(Read(_storage.Mappings.Description)); } }
        public DateTime Start { get { return Convert.ToDateTime(Read(_storage.Mappings.Start)); } }
        public DateTime End { get { return Convert.ToDateTime(Read(_storage.Mappings.End)); } }
        public bool AllDay { get { return Convert.ToBoolean(Read(_storage.Mappings.AllDay)); } }
        public object ResourceId { get { return Read(_storage.Mappings.ResourceId); } }
        public CustomFieldCollection CustomFields { get; }

        /// <summary>Removes the appointment's row from the data source.</summary>
        public void Delete()
        {
            var dataRow = _row as DataRow;
            if (dataRow != null) dataRow.Delete();
            else (ListBindingHelper.GetList(_storage.DataSource) as IList)?.Remove(_row);
            _storage.Owner.OnChanged();
        }

        public class CustomFieldCollection
        {
            private readonly Appointment _owner;
            internal CustomFieldCollection(Appointment owner) { _owner = owner; }

            /// <summary>The value of the custom field mapped under this name, converted to its value type.</summary>
            public object this[string name]
            {
                get
                {
                    var mapping = _owner._storage.CustomFieldMappings[name];
                    if (mapping == null) return null;
                    object value = _owner.Read(mapping.Member);
                    if (value == null) return null;
                    return mapping.ValueType == FieldValueType.Integer
                        ? (object)Convert.ToInt32(value, CultureInfo.InvariantCulture)
                        : Convert.ToString(value, CultureInfo.InvariantCulture);
                }
            }
        }
    }

    public class ResourceMappingInfo
    {
        public string Id { get; set; }
        public string Caption { get; set; }
    }

    /// <summary>The resources, one per row of the data source, in its order; each keeps its Visible state.</summary>
    public class ResourceStorage : BoundStorage
    {
        private readonly Dictionary<object, Resource> _known = new Dictionary<object, Resource>();

        internal ResourceStorage(SchedulerStorage owner) : base(owner) { }

        public ResourceMappingInfo Mappings { get; } = new ResourceMappingInfo();

        internal List<Resource> Items()
        {
            var items = new List<Resource>();
            foreach (var row in Rows())
            {
                Resource resource;
                if (!_known.TryGetValue(row, out resource)) _known[row] = resource = new Resource(this, row);
                items.Add(resource);
            }
            return items;
        }

        public int Count { get { return Items().Count; } }
        public Resource this[int index] { get { return Items()[index]; } }
    }

    public class Resource
    {
        private readonly ResourceStorage _storage;
        private readonly object _row;
        private bool _visible = true;

        internal Resource(ResourceStorage storage, object row) { _storage = storage; _row = row; }

        public object Id { get { return _storage == null ? null : BoundStorage.Read(_row, _storage.Mappings.Id); } }
        /// <summary>
        /// Caption has only a getter in this stub. In DevExpress, a resource's Caption can also be
        /// set.
        /// </summary>
        public string Caption { get { return _storage == null ? "" : Convert.ToString(BoundStorage.Read(_row, _storage.Mappings.Caption)); } }

        public bool Visible
        {
            get { return _visible; }
            set { _visible = value; _storage?.Owner.OnChanged(); }
        }

        internal static readonly Resource Empty = new Resource(null, null);
    }

    /// <summary>A span of time, its End exclusive.</summary>
    public class TimeInterval
    {
        public TimeInterval(DateTime start, DateTime end) { Start = start; End = end; }
        public DateTime Start { get; set; }
        public DateTime End { get; set; }
    }

    /// <summary>The intervals a view shows; Start and End are those of the whole span.</summary>
    public class TimeIntervalCollection : Collection<TimeInterval>
    {
        public DateTime Start { get { return Count == 0 ? DateTime.MinValue : this[0].Start; } }
        public DateTime End { get { return Count == 0 ? DateTime.MinValue : this[Count - 1].End; } }
    }
}
