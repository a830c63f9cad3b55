// Stand-in for Autodesk Inventor's API (not the real one): the base of its collections.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Inventor
{
	/// <summary>
	/// Collection indexed from 1 and enumerable, as Inventor's are; a missing index or name throws.
	/// </summary>
	public class InventorCollection<T> : IEnumerable
	{
		protected readonly List<T> items = new List<T>();

		public int Count { get { return items.Count; } }

		public T this[int Index] { get { return items[Index - 1]; } }

		public IEnumerator GetEnumerator() { return items.GetEnumerator(); }

		protected T Added(T item)
		{
			items.Add(item);
			return item;
		}

		protected T Find(Predicate<T> match, string name)
		{
			T found = items.Find(match);
			if (found == null)
				throw new ArgumentException("The collection holds no item " + name);
			return found;
		}
	}
}
