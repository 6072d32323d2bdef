using System;

namespace GaltaLor.SyndicationFormats.OPMLDirectories
{
	public class OutlineCollection : System.Collections.CollectionBase
	{
		/// <summary>
		/// Returns the new entry's index; null is rejected by CollectionBase validation.
		/// </summary>
		public int Add(Outline value) 
		{
			int returnedValue;
			returnedValue = base.List.Add(value);
			return returnedValue;
		}

		public bool Contains(Outline value) 
		{
			bool returnedValue;
			returnedValue = base.List.Contains(value);
			return returnedValue;
		}

		public void CopyTo(Array array, int index) 
		{
			((System.Collections.ICollection) base.List).CopyTo(array, index);
		}

		public int IndexOf(Outline value) 
		{
			int returnedValue;
			returnedValue = base.List.IndexOf(value);
			return returnedValue;
		}

		public void Insert(int index, Outline value) 
		{
			base.List.Insert(index, value);
		}

		public void Remove(Outline value) 
		{
			// Unlike ArrayList, removing an entry not in the collection throws ArgumentException.
			base.List.Remove(value);
		}

		/// <summary>
		/// The collection takes no lock itself; callers must lock on this.
		/// </summary>
		public object SyncRoot 
		{
			get 
			{
				object returnedObject = ((System.Collections.ICollection) base.List).SyncRoot;
				return returnedObject;
			}
		}

		public Outline this[int Index]
		{
			get
			{
				Outline returnedValue = (Outline) base.List[Index];
				return returnedValue;
			}
			set
			{
				base.List[Index] = value;
			}
		}
	}
}
