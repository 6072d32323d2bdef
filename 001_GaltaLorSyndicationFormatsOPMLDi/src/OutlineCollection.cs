/*
 * Keeps an ordered, strongly typed list of Outline objects on top of CollectionBase. Each member
 * hands off to the base class's protected List, and the indexer casts stored items back to
 * Outline.
 */
using System;

namespace GaltaLor.SyndicationFormats.OPMLDirectories
{
	public class OutlineCollection : System.Collections.CollectionBase
	{
		public int Add(Outline value) 
		{
			// Returns the zero-based index the new item was stored at.
			return base.List.Add(value);
		}

		public bool Contains(Outline value) 
		{
			return base.List.Contains(value);
		}

		public void CopyTo(Array array, int index) 
		{
			base.List.CopyTo(array, index);
		}

		public int IndexOf(Outline value) 
		{
			return base.List.IndexOf(value);
		}

		public void Insert(int index, Outline value) 
		{
			base.List.Insert(index, value);
		}

		public void Remove(Outline value) 
		{
			// Through CollectionBase, removing an item that is not in the list throws
			// ArgumentException.
			base.List.Remove(value);
		}

		public object SyncRoot 
		{
			get 
			{
				return base.List.SyncRoot;
			}
		}

		public Outline this[int Index]
		{
			get
			{
				return (Outline) base.List[Index];
			}
			set
			{
				base.List[Index] = value;
			}
		}
	}
}
