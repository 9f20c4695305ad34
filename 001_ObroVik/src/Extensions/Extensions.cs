/*
 * Keeps a list of form parameter records for an owner form, plus a pane that displays them, and
 * lets subclasses choose the pane type by overriding a factory method that the base constructor
 * calls. Records are always matched by FormHandle, and some entry points read and write them
 * through unmanaged pointers via ObdelixMarshal. A context menu subclass shows itself at a point
 * relative to a control through the native popup call.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Collections;
using System.Runtime.InteropServices;
using ObroVik.Forms;

namespace ObroVik.Extensions
	{
		/// <summary>
		/// Base container; each derived container differs only in which pane
		/// CreateContainerPaneInstance builds.
		/// </summary>
		internal class ObdelixContainer
			{
				/// <summary>
				/// Holds ObdelixFormParam entries; SetItemCaption assumes an entry's index matches
				/// the same index in Pane.ListControl.MenuItems.
				/// </summary>
				internal ArrayList ListForm;
				internal OBDELIXForm Owner = null;
				internal ObdelixContainerPane Pane = null;

				public ObdelixContainer(OBDELIXForm Owner)
					{
						ListForm = new ArrayList();
						this.Owner = Owner;
						
						// Owner must be assigned before this virtual call, because the
						// ObdelixContainerOL override reads Owner.IsClientLayout while the derived
						// constructor has not yet run.
						CreateContainerPaneInstance();
					}

				internal virtual void CreateContainerPaneInstance()
					{
						Pane = new ObdelixContainerPane(this);
					}

				/// <summary>
				/// Clears the list and drops the owner reference before disposing the pane.
				/// </summary>
				internal void Dispose()
					{
						ListForm.Clear();
						Owner = null;
						Pane.Dispose();
					}
					
				internal void AddForm(ObdelixFormParam	param)
					{
						ListForm.Add(param);
					}
					
				/// <summary>
				/// Looks up the entry by handle; if none matches, the list and menu are left alone
				/// but TaskCaption is still set, e.g. "Report" becomes " Report".
				/// </summary>
				internal void SetItemCaption(ObdelixFormParam	param, string NewCaption)
					{
						int	index = GetIndex(param);
						
						if (index >= 0)
							{
								ObdelixFormParam	temp = (ObdelixFormParam)ListForm[index];
								
								temp.Caption	= NewCaption;
								
								Pane.ListControl.MenuItems[index].Text = NewCaption;
								// ObdelixFormParam is written back because the cast yields a copy
								// when it is a struct; without this the new caption would be lost.
								ListForm[index] = temp;
							}
						Pane.TaskCaption =  " " + NewCaption;
					}
					
				/// <summary>
				/// Removes only the first entry with a matching handle and does nothing when none
				/// matches.
				/// </summary>
				internal void DeleteForm(ObdelixFormParam	param)
					{
						ObdelixFormParam	temp = new ObdelixFormParam();
						for (int index = 0; index < ListForm.Count; index++)
							{
								temp = (ObdelixFormParam)ListForm[index];
								
								if (temp.FormHandle == param.FormHandle)
									{
										ListForm.RemoveAt(index);
										return;
									}
							}
					}
					
				/// <summary>
				/// Copies only ItemType and Layout onto the stored entry; its other fields, such as
				/// Caption, keep their stored values.
				/// </summary>
				internal void UpdateParam(ObdelixFormParam param)
					{
						ObdelixFormParam	temp = new ObdelixFormParam();
						for (int index = 0; index < ListForm.Count; index++)
							{
								temp = (ObdelixFormParam)ListForm[index];
								
								if (temp.FormHandle == param.FormHandle)
									{
										temp.ItemType = param.ItemType;
										temp.Layout	= param.Layout;
										ListForm[index] = temp;
										return;
									}
							}
					}
					
				/// <summary>
				/// Linear search by handle; returns -1 when the handle is not listed.
				/// </summary>
				internal int GetIndex(ObdelixFormParam param)
					{
						ObdelixFormParam	temp = new ObdelixFormParam();
						for (int index = 0; index < ListForm.Count; index++)
							{
								temp = (ObdelixFormParam)ListForm[index];
								
								if (temp.FormHandle == param.FormHandle)
									{
										return index;
									}
							}
						return -1;
					}
					
				/// <summary>
				/// Replaces the whole list with count records read from arrayPtr, then has the pane
				/// rebuild its items from the new list.
				/// </summary>
				internal void MoveList(IntPtr arrayPtr, int count)
					{
						this.ListForm.Clear();
						
						ObdelixFormParam[]	paramArray = ObdelixMarshal.PtrToObdelixFormParamArray(arrayPtr, count);
						for (int i = 1; i <= paramArray.Length; i ++)
							{
								this.ListForm.Add(paramArray[i-1]);
							}
							
						this.Pane.SetItemsList();
					}
					
				/// <summary>
				/// ptr holds one record whose List and Count describe an unmanaged array; the array
				/// entry with the same handle gets its ItemType and Layout and is written back at
				/// List plus i times the record size, so for i = 2 and a size of S bytes that is
				/// List + 2S.
				/// </summary>
				internal void UpdateParam(IntPtr ptr)
					{
						ObdelixFormParam ap = ObdelixMarshal.PtrToObdelixFormParam(ptr);
						ObdelixFormParam[] apArray = ObdelixMarshal.PtrToObdelixFormParamArray(ap.List, ap.Count);
						for (int i = 0; i < apArray.Length; i++)
							{
								if (apArray[i].FormHandle == ap.FormHandle)
									{
										apArray[i].ItemType		= ap.ItemType;
										apArray[i].Layout		= ap.Layout;
										ObdelixMarshal.SaveToExistsPtr(apArray[i], new IntPtr(ap.List.ToInt64() + (long)i * Marshal.SizeOf(typeof(ObdelixFormParam))));
										break;
									}
							}
						// The whole record is written back to the same pointer; the edited list
						// entry was saved to its own slot above.
						ObdelixMarshal.SaveToExistsPtr(ap, ptr);
					}
					
				/// <summary>
				/// True as soon as any listed form returns 77 for msgExistServiceForm; with an
				/// empty list the answer falls back to Owner.IsClientLayout.
				/// </summary>
				internal bool ExistClientLayout()
					{
						bool	result = false;
						ObdelixFormParam temp;
						for (int index = 0; index < ListForm.Count; index++)
							{
								temp = (ObdelixFormParam)ListForm[index];
								if ((int)WindowsAPI.SendMessage(temp.FormHandle, (int)SubclassMessages.msgExistServiceForm, IntPtr.Zero, IntPtr.Zero) == 77)
									{
										result = true;
										break;
									}
							}
						if (ListForm.Count <= 0)
							{
								if (Owner.IsClientLayout)
									{
										result = true;
									}
							}
						return result;
					}
				
				internal void HideAllForm()
					{
						// Handles are gathered first and messaged afterwards, so the list is not
						// being enumerated while the messages are sent.
						ArrayList	al =new ArrayList();
						
						if (ListForm.Count > 0)
							{
								foreach (ObdelixFormParam temp in ListForm)
									{
										// The owner's own window is skipped here and hidden
										// separately by HideByManager below.
										if (Owner.ObdelixHandle != temp.FormHandle)
											al.Add(temp.FormHandle);
									}
							}
						if (al.Count > 0)
							{
								foreach (IntPtr add in al)
									{
										WindowsAPI.SendMessage(add, (int)SubclassMessages.msgObdelixCommand, (IntPtr)CommandsIntegration.commDeactivate, IntPtr.Zero);
									}
							}
							
						Owner.HideByManager();
						al = null;
					}
			}
		
		internal class ObdelixContainerOL : ObdelixContainer
			{
				public ObdelixContainerOL(OBDELIXForm Owner): base(Owner)
					{
						
					}

				/// <summary>
				/// Picks the service pane when the owner is in client layout and the ordinary OL
				/// pane otherwise.
				/// </summary>
				internal override void CreateContainerPaneInstance()
					{
						if (this.Owner.IsClientLayout)
							Pane = new ObdelixContainerPaneOLService(this);
						else 
							Pane = new ObdelixContainerPaneOL(this);
					}
			}
			
		internal class ObdelixContainerOE : ObdelixContainer
			{
				public ObdelixContainerOE(OBDELIXForm Owner): base(Owner)
					{
						
					}

				internal override void CreateContainerPaneInstance()
					{
						Pane = new ObdelixContainerPaneOE(this);
					}
			}
			
		internal class ObdelixContainerXL : ObdelixContainer
			{
				public ObdelixContainerXL(OBDELIXForm Owner): base(Owner)
					{
						
					}

				internal override void CreateContainerPaneInstance()
					{
						Pane = new ObdelixContainerPaneXL(this);
					}
			}
		
		internal class ObdelixContainerWD : ObdelixContainer
			{
				public ObdelixContainerWD(OBDELIXForm Owner): base(Owner)
					{
						
					}

				internal override void CreateContainerPaneInstance()
					{
						Pane = new ObdelixContainerPaneWD(this);
					}
			}
			
		#region CLASS ObdelixContextMenu ****************************************************************

		internal class ObdelixContextMenu : System.Windows.Forms.ContextMenu
			{
				internal Control sourceControl;
				
				/// <summary>
				/// Fails unless the control has a handle and is visible, records it as
				/// sourceControl, and raises Popup before showing so handlers can adjust items; pos
				/// is converted from control client coordinates to screen coordinates.
				/// </summary>
				private void Show(Control control, Point pos, int flags)
					{
						if (control == null)
							{
								throw new ArgumentNullException("control");
							}
						if (!control.IsHandleCreated || !control.Visible)
							{
								throw new ArgumentException("OBDELIXContextMenu Invalid Parent", "control");
							}
						
						sourceControl = control;
						OnPopup(EventArgs.Empty);

						pos = control.PointToScreen(pos);
						WindowsAPI.TrackPopupMenuEx(new HandleRef(this, Handle), flags, pos.X, pos.Y, new HandleRef(control, control.Handle), IntPtr.Zero);
					}

				/// <summary>
				/// Maps the alignment to one of two flag values passed to TrackPopupMenuEx.
				/// </summary>
				public void ShowAlign(Control control, Point pos, LeftRightAlignment alignment)
					{
						if (alignment == LeftRightAlignment.Left)
							Show(control, pos, 74);
						else 
							Show(control, pos, 66);
					}
			}
			
		#endregion
	
	}
