using System;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.Drawing.Design;

using ObroVik.Extensions;

namespace ObroVik.XL
{
  [TypeConverter("ObroVik.XL.Design.OBDELIXExcelTaskPanesCollectionConverter, ObroVik.XL.2005.Design")]
  [Editor("ObroVik.XL.Design.OBDELIXExcelTaskPanesCollectionEditor, ObroVik.XL.2005.Design", typeof(UITypeEditor))]
  [ComVisible(false)]
  public sealed class OBDELIXExcelTaskPanesCollection : System.Collections.CollectionBase
  {
		
    #region ctor/dtor

    private bool disposed = false;
    private OBDELIXExcelTaskPanesManager owner = null;

    internal OBDELIXExcelTaskPanesCollection() :
      base()
    {
        owner = null;
    }

    internal OBDELIXExcelTaskPanesCollection(OBDELIXExcelTaskPanesManager owner):
      this()
    {
      this.owner = owner;
    }

    ~OBDELIXExcelTaskPanesCollection()
    {
      // The finalizer calls Dispose; the disposed flag makes a second call do nothing.
      Dispose();
    }

    public void Dispose()
    {
      if(!disposed)
      {
        // Set before Clear so the collection is never disposed twice if disposing an item leads
        // back here.
        disposed = true;
        if(Count > 0)
        {
          Clear();
        }
        owner = null;
        GC.SuppressFinalize(this);
      }
    }
		
    #endregion

    #region  methods

    public void Clear()
    {
		  // Each item's Dispose must take it out of this list; if it does not, this loop never
		  // ends.
		  while(List.Count > 0)
		  {
			  this[0].Dispose();
		  }
		  base.Clear();
    }

	public OBDELIXExcelTaskPanesManager Owner
	{
        get { return owner; }
	}
	
    public OBDELIXExcelTaskPanesCollectionItem this[int index]
    { 
      get { return (OBDELIXExcelTaskPanesCollectionItem)List[index]; }
    }
	
	public OBDELIXExcelTaskPanesCollectionItem Add(OBDELIXExcelTaskPanesCollectionItem formsItem)
	{
		// Duplicates are not added; the item already present is returned, so Add never holds the
		// same item twice.
		if(List.Contains(formsItem))return formsItem;
		if(List.Add(formsItem) >= 0) return formsItem;
		return null; 
	}

		protected override void OnClear()
		{
			base.OnClear();
		}

		public void RemoveAt(int index) 
		{
			List.RemoveAt( index );
		}
		/// <summary>
		/// Locates the specified item in this collection.
		/// </summary>
		/// <param name="formsItem">The item to locate.</param>
		/// <returns>The zero-based index of the item. -1 if not found. </returns>
		public int IndexOf( OBDELIXExcelTaskPanesCollectionItem formsItem )
		{
			return List.IndexOf( formsItem );
		}
		/// <summary>
		/// Determines if the specified item is in this collection.
		/// </summary>
		/// <param name="formsItem">The item to locate.</param>
		/// <returns><b>True</b> if found, otherwise <b>False</b>.</returns>
		public bool Contains( OBDELIXExcelTaskPanesCollectionItem formsItem )
		{
			return List.Contains( formsItem );
		}

		/// <summary>
		/// Occurs anytime an item is inserted in the collection.
		/// </summary>
		/// <param name="index">Index into the collection of which item was inserted.</param>
		/// <param name="value">Item that was inserted.</param>
		/// <remarks>Overrides base method in System.Collections.CollectionBase.</remarks>
		protected override void OnInsertComplete(int index, object value) 
		{
			base.OnInsertComplete(index,value);
			// Every inserted item is linked back to this collection; values of other types are
			// left as they are.
			if ((value as OBDELIXExcelTaskPanesCollectionItem) != null)
				(value as OBDELIXExcelTaskPanesCollectionItem).SetCollection(this);
		}

    public void Remove(OBDELIXExcelTaskPanesCollectionItem formsItem) 
    {
      // First make sure the item is already in the collection
      if(List.IndexOf(formsItem) != -1)
      {
        List.Remove (formsItem);
      }
    }

    #endregion
  }
}
