using System;
using System.Reflection;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Runtime.InteropServices;
using System.Drawing;
using System.Drawing.Design;
using ObroVik.Extensions;
namespace ObroVik.XL {
	/// <summary>
	/// The OBDELIXExcelTaskPanesCollectionItem class is designed to manage a new Excel task pane. 
	/// </summary>
	[ToolboxBitmap(typeof(OBDELIXExcelTaskPanesCollectionItem), "OBDELIXExcelTaskPanesCollectionItem.bmp")]
	[DesignTimeVisible(false), ToolboxItem(false)]
	[Designer("ObroVik.XL.Design.OBDELIXExcelTaskPanesItemDesigner, ObroVik.XL.2005.Design")]
	[System.Runtime.InteropServices.ComVisible(false)]
	public sealed class OBDELIXExcelTaskPanesCollectionItem : Component {
		
		#region private members
		private OBDELIXExcelTaskPanesCollection collection = null;
		private OBDELIXExcelTaskPanePosition _position = OBDELIXExcelTaskPanePosition.Unknown;
		private bool enabled = true;
		private bool alwaysShowHeader = false;
		private bool closeButtonOnHeader = false;
		private OBDELIXExcelSplitter splitter = OBDELIXExcelSplitter.Standard;
		private string tag = string.Empty;
		private string taskPaneClassName = "";
		#endregion
		internal OBDELIXExcelCachedTaskPanesCollection taskPaneInstances = null;
		internal bool disposed = false;

		#region construction/destruction
		/// <summary>
		/// Creates a new instance of the OBDELIXExcelTaskPanesCollectionItem
		/// </summary>
		public OBDELIXExcelTaskPanesCollectionItem() {
			taskPaneInstances = new OBDELIXExcelCachedTaskPanesCollection();
		}
		/// <summary>
		/// Creates a new instance of the OBDELIXExcelTaskPanesCollectionItem
		/// </summary>
		public OBDELIXExcelTaskPanesCollectionItem(IContainer container) {
			container.Add(this);
			taskPaneInstances = new OBDELIXExcelCachedTaskPanesCollection();
		}
		/// <summary>
		/// Releases the unmanaged resourses associated with the OBDELIXExcelTaskPanesCollectionItem.
		/// </summary>
		protected override void Dispose(bool disposing) {
			// The flag makes Dispose run its body at most once, even though removing the item from
			// its collection may lead back here.
			if (!this.disposed) {
				this.disposed = true;
				if (this.collection != null) { 
					// The item unlinks itself from its parent before the reference is cleared, so
					// the collection no longer holds a disposed item.
					collection.Remove(this);
				}
				this.collection = null;
				if(this.taskPaneInstances != null)
					this.taskPaneInstances.Dispose();
				base.Dispose(disposing);
			}
		}
		#endregion
		
		#region public members
		/// <summary>
		/// Creates an instance of the OBDELIXExcelTaskPane. If the instance exists, fires an exception.
		/// </summary>
		[Browsable(false)]
		[Description("Creates an instance of the OBDELIXExcelTaskPane and shows it. If the instance exists, fires an exception.")]
		public OBDELIXExcelTaskPane CreateTaskPaneInstance() {
			Log.AddMessage("OBDELIXExcelTaskPane.CreateTaskPaneInstance");
			try {
				// Only one instance per item is allowed; a second request fails and, like any
				// other failure here, is passed to ProcessError and reported as null.
				if(taskPaneInstances.Count > 0)
					throw new Exception("An instance of OBDELIXExcelTaskPane already exists.");
				return CreateTaskPane();
			}
			catch(Exception e) 
			{
				FormsManager.ProcessError(e, this, this.GetType().Name + "." + MethodInfo.GetCurrentMethod().Name);
				return null;
			}
		}
		/// <summary>
		/// Returns the OBDELIXExcelTaskPanesCollection which is the parent of the OBDELIXExcelTaskPanesCollectionItem.
		/// </summary>
		[Browsable(false)]
		[Description("Returns the OBDELIXExcelTaskPanesCollection which is the parent of the OBDELIXExcelTaskPanesCollectionItem.")]
		public OBDELIXExcelTaskPanesCollection Collection { get { return collection; } }
		/// <summary>
		/// Specifies the position the instance of the OBDELIXExcelTaskPane specified in the TaskPaneClassName property will be embedded into.
		/// </summary>
		[Browsable(true)]
		[Description("Specifies the position the instance of the OBDELIXExcelTaskPane specified in the TaskPaneClassName property will be embedded into.")]
		[DefaultValue(OBDELIXExcelTaskPanePosition.Unknown)]
		public OBDELIXExcelTaskPanePosition Position {
			get { return _position; }
			set {
				if (_position != value) {
					_position = value;
					// Only a real change of position re-docks existing panes; assigning the same
					// value does nothing.
					FormsHideShow();
				}
			}
		}
		/// <summary>
		/// If False and an only instance of an OBDELIXExcelTaskPane is shown in Position, the header isn't shown.
		/// </summary>
		[Browsable(true)]
		[DefaultValue(false)]
		[Description("If False and an only instance of an OBDELIXExcelTaskPane is shown in Position, the header isn't shown.")]
		public bool AlwaysShowHeader {
			get { return alwaysShowHeader; }
			set {
				if (alwaysShowHeader != value) {
					alwaysShowHeader = value;
				}
			}
		}
		/// <summary>
		/// If true, the close button will be displayed for every instance of OBDELIXExcelTaskPane which class name is specified in the TaskPaneClassName property. When the user clicks the button, the corresponding OBDELIXExcelTaskPane fires the OBDELIXCloseButtonClick event.
		/// </summary>
		[Browsable(true)]
		[DefaultValue(false)]
		[Description("If true, the close button will be displayed for every instance of OBDELIXExcelTaskPane which class name is specified in the TaskPaneClassName property. When the user clicks the button, the corresponding OBDELIXExcelTaskPane fires the OBDELIXCloseButtonClick event.")]
		public bool CloseButton {
			get { return closeButtonOnHeader; }
			set {
				if (closeButtonOnHeader != value) {
					closeButtonOnHeader = value;
				}
			}
		}
		/// <summary>
		/// Returns or sets the class name of an OBDELIXExcelTaskPane instances of which will be created and shown by the OBDELIXExcelTaskPanesCollectionItem.
		/// </summary>
		[Browsable(true)]
		[Editor("ObroVik.XL.Design.OBDELIXXlProgIdEditor, ObroVik.XL.2005.Design", typeof(UITypeEditor))]
		[TypeConverterAttribute("ObroVik.XL.Design.OBDELIXForCheckingPurposesConverter, ObroVik.XL.2005.Design")] 
		[Description("Returns or sets the class name of an OBDELIXExcelTaskPane instances of which will be created and shown by the OBDELIXExcelTaskPanesCollectionItem.")]
		[DefaultValue("")]
		public string TaskPaneClassName {
			get {
				return taskPaneClassName;
			}
			set {
				if(!Globals.CompareOBDELIXStrings(taskPaneClassName, value)) {
					Log.AddMessage("OBDELIXExcelTaskPanesCollectionItem.SetFormClassName");
					taskPaneClassName = value;
					// Changing the class name drops all cached instances, since they belong to the
					// previous class.
					DeleteAllForms();
				}
			}
		}
		/// <summary>
		/// If false, no OBDELIXExcelTaskPane instances will be created and shown.
		/// </summary>
		[Browsable(true)]
		[DefaultValue(true)]
		[Description("If false, no OBDELIXExcelTaskPane instances will be created and shown.")]
		public bool Enabled {
			get { return enabled; }
			set {
				if (enabled != value) {
					Log.AddMessage("OBDELIXExcelTaskPanesCollectionItem.SetEnabled");
					enabled = value;
					// Toggling Enabled in either direction drops all cached instances, so panes
					// are rebuilt on next use.
					DeleteAllForms();
				}
			}
		}
		/// <summary>
		/// Specifies the splitter. If this property is set to None, the corresponding OBDELIXExcelTaskPane can be resized programmatically.
		/// </summary>
		[Browsable(true)]
		[DefaultValue(OBDELIXExcelSplitter.Standard)]
		[Description("Specifies the splitter. If this property is set to None, the corresponding OBDELIXExcelTaskPane can be resized programmatically.")]
		public OBDELIXExcelSplitter Splitter {
			get { return splitter; }
			set {
				// Unlike the other settings, this setter neither compares values nor touches
				// existing panes; the new splitter is only read when window properties are next
				// built.
				Log.AddMessage("OBDELIXExcelTaskPanesCollectionItem.SetSplitter");
				splitter = value;
			}
		}
		/// <summary>
		/// Returns or sets a string value that can be used to store data associated with the OBDELIXExcelTaskPanesCollectionItem.
		/// </summary>
		[Browsable(true)]
		[DefaultValue("")]
		[Description("Returns or sets a string value that can be used to store data associated with the OBDELIXExcelTaskPanesCollectionItem.")]
		public string Tag {
			get {
				return tag;
			}
			set {
				tag = value;
			}
		}
		/// <summary>
		/// Returns the OBDELIXExcelTaskPane instance which is currently shown (or hidden).
		/// </summary>
		[Browsable(false)]
		[Description("Returns the OBDELIXExcelTaskPane instance which is currently shown (or hidden).")]
		public OBDELIXExcelTaskPane TaskPaneInstance {
			get {
				if (taskPaneInstances.Count == 0) {
					return null;
				} else {
					// Only the first cached instance is exposed, matching the one-instance rule in
					// CreateTaskPaneInstance.
					return taskPaneInstances[0];
				}
			}
		}
		#endregion
		#region internals
		internal int ExcelVersion() {
			// Relies on the item already being attached to a collection that has an owner.
			return (int)this.Collection.Owner.ExcelVersion;
		}
		internal void HideAllForms() {
			for (int i = 0; i < taskPaneInstances.Count; i++) {
				if ((taskPaneInstances[i] != null)) {
					if (taskPaneInstances[i].Visible)
						taskPaneInstances[i].ObdelixXlHide(true);
				}
			}
		}
		internal void HideAllNotActiveForms() {
			for (int i = 0; i < taskPaneInstances.Count; i++) {
				if ((taskPaneInstances[i] != null)) {
					// The active pane stays visible; every other visible pane is hidden.
					if (taskPaneInstances[i].Visible && !taskPaneInstances[i].Active)
						taskPaneInstances[i].ObdelixXlHide(true);
				}
			}
		}
		internal void DeleteNotVisibleForms() {
			try {
				for (int i = 0; i < taskPaneInstances.Count; i++) {
					if ((taskPaneInstances[i] != null)) {
						if (!taskPaneInstances[i].Visible) {
							// Removing at i shifts the next element into slot i, so the index is
							// stepped back to examine that element on the next pass instead of
							// skipping it.
							taskPaneInstances.RemoveAt(i);
							i--;
						}
					}
				}
			}
			catch(Exception e) {
				FormsManager.ProcessError(e, this, this.GetType().Name + "." + MethodInfo.GetCurrentMethod().Name);
			}
		}
		internal void SetAppWindowProperty(ExcelContextArgs ContextArguments, ref AppWindowProperty appWindowProperty) {
			ObdelixItemType WindowType = this.FormsManager.GetObdelixItemType(this);
			// Properties are filled only for a positive item type; otherwise the caller's
			// structure is left unchanged.
			if ((int)WindowType > 0) {
				appWindowProperty.HostHandle = ContextArguments.HostHandle;
				appWindowProperty.ItemType = (int)WindowType;
				appWindowProperty.WindowHandle = Utils.GetAppWindowHandle((int)FormsManager.ExcelVersion, WindowType, ContextArguments.HostHandle);
				appWindowProperty.Offset = Utils.GetOffset(WindowType);
				appWindowProperty.Layout = (int)this.FormsManager.GetObdelixLayout(this, (ObdelixItemType)appWindowProperty.ItemType);
				// The container type is always zero for panes of this kind.
				appWindowProperty.ContainerType = 0;
				appWindowProperty.HostVersion = (int)FormsManager.ExcelVersion;
				appWindowProperty.Splitter = (int)Splitter;
				appWindowProperty.AlwaysShowHeader = this.AlwaysShowHeader;
				appWindowProperty.CloseButton = this.CloseButton;
			}
		}
		private void FormsHideShow() {
			try {
				for (int i = 0; i < taskPaneInstances.Count; i++) {
					if (taskPaneInstances[i] != null) {
						if (taskPaneInstances[i].Visible) {
							// Panes with LockVisible set are left alone; only unlocked visible
							// panes are hidden and, if the host window is visible, shown again so
							// they pick up the new position.
							if (!taskPaneInstances[i].LockVisible) {
								taskPaneInstances[i].ObdelixXlHide(true);
								if (WindowsAPI.IsWindowVisible(FormsManager.HostHandle))
									FormsManager.TryShow(this.taskPaneInstances[i]);
							}
						}
					}
				}
			}
			catch(Exception e) {
				FormsManager.ProcessError(e, this, this.GetType().Name + "." + MethodInfo.GetCurrentMethod().Name);
			}
		}
		internal void DeleteAllForms() {
			try {
				for (int i = 0; i < taskPaneInstances.Count; i++) {
					if ((taskPaneInstances[i] != null)) {
						// Every non-null entry is removed at index i and i is stepped back, so the
						// loop keeps clearing slot 0 until only null entries remain.
						taskPaneInstances.RemoveAt(i);
						i--;
					}
				}
			}
			catch(Exception e) {
				FormsManager.ProcessError(e, this, this.GetType().Name + "." + MethodInfo.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// This assumes the item is already attached to a collection; while collection is null, any
		/// member that reaches the owner throws.
		/// </summary>
		private OBDELIXExcelTaskPanesManager FormsManager {
			get { return collection.Owner; }
		}
		internal void SetCollection(OBDELIXExcelTaskPanesCollection collection) {
			this.collection = collection;
		}
		internal string AssemblyTaskPaneClassName {
			get {
				// Each missing link in the owner chain yields the literal "unknown" rather than an
				// exception, so a later CreateInstance call simply finds no such type.
				if (this.Collection == null) return "unknown";
				if (this.Collection.Owner == null) return "unknown";
				if (this.Collection.Owner.CallingAssembly == null) return "unknown";
				// A dot at index 0 or none at all means the name is treated as unqualified and
				// prefixed with the calling assembly's name; for example "MyPane" in assembly
				// "MyAddin" becomes "MyAddin.MyPane", while "Panes.MyPane" is used as given.
				if (taskPaneClassName.IndexOf(".") > 0)
					return taskPaneClassName;
				else
					return this.Collection.Owner.CallingAssembly.GetName().Name + "." + taskPaneClassName;
			}
		}
		internal OBDELIXExcelTaskPane FindForm() {
			if (taskPaneInstances.Count > 0)
				return taskPaneInstances[0];
			return null;
		}
		internal OBDELIXExcelTaskPane CreateTaskPane() {
			// Without a calling assembly there is nowhere to look up the class, so null is
			// returned instead of throwing.
			if(FormsManager.CallingAssembly == null) return null;
				object o = null;
				o = FormsManager.CallingAssembly.CreateInstance(AssemblyTaskPaneClassName);
			if(o == null) {
				return null;
			}
			else {
				// The instance is cached before Initialize runs, so it is already counted while
				// initializing; a type of the wrong kind is rejected with an exception.
				if (o is OBDELIXExcelTaskPane) {
					this.taskPaneInstances.Add(o as OBDELIXExcelTaskPane);
					(o as OBDELIXExcelTaskPane).Initialize(FormsManager, this);
					return o as OBDELIXExcelTaskPane;
				}
				else
					throw new Exception("The form is not OBDELIXExcelTaskPane.");
			}
		}
		#endregion
	}
}
