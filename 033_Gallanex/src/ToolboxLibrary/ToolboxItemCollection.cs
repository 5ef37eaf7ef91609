using System;
using System.Drawing.Design;
using System.Collections;
using System.Collections.Generic;

namespace ToolboxLibrary
{
    /// <summary>
    /// A custom collection of type ToolboxItem
    /// </summary>
    [Serializable]
	public class ToolboxItemCollection : System.Collections.CollectionBase
	{
		/// <summary>
		/// ToolboxItemCollection constructor
		/// </summary>
		public ToolboxItemCollection()
		{
		}
		/// <summary>
		/// ToolboxItemCollection constructor
		/// </summary>
		/// <param name="value">A ToolboxItemCollection from which the collection is created</param>
		public ToolboxItemCollection(ToolboxItemCollection value)
		{
			// A null argument throws when AddRange reads its Count. Items are appended one at a
			// time through Add, so each one passes the same validation.
			AddRange(value);
		}
		/// <summary>
		/// ToolboxItemCollection constructor
		/// </summary>
		/// <param name="value">An array of ToolboxItems from which the collection is created</param>
		public ToolboxItemCollection(ToolboxItem[] value)
		{
			// A null array throws when AddRange reads its Length. Otherwise the elements are
			// appended in array order.
			AddRange(value);
		}

		/// <summary>
		/// Represents the entry at the specified index of the ToolboxItem.
		/// </summary>
		/// <param name="index">The zero-based index of the entry to locate in the collection.</param>
		/// <value>The entry at the specified index of the collection.</value>
		/// <exception cref="System.ArgumentOutOfRangeException"><paramref name="index"/> is outside the valid range of indexes for the collection.</exception>
		public ToolboxItem this[int index]
		{
			get
			{
				// The cast can throw InvalidCastException if something other than a ToolboxItem
				// was put in through the untyped IList interface of CollectionBase. An index
				// outside 0..Count-1 throws ArgumentOutOfRangeException.
				return ((ToolboxItem)(List[index]));
			}
			set
			{
				// Writing through List, rather than InnerList, runs the CollectionBase OnValidate
				// and OnSet hooks. The default OnValidate rejects null with ArgumentNullException.
				List[index] = value;
			}
		}

		/// <summary>
		/// Adds a ToolboxItem with the specified value to the 
		/// ToolboxItemCollection .
		/// </summary>
		/// <param name="value">The ToolboxItem to add.</param>
		/// <returns>The index at which the new element was inserted.</returns>
		/// <seealso cref="ToolboxItemCollection.AddRange(ToolboxItem[])"/>
		public int Add(ToolboxItem value)
		{
			// Duplicates are accepted. A null item is rejected by the CollectionBase validation
			// before anything is stored.
			return (List.Add(value));
		}

		/// <summary>
		/// Copies the elements of an array to the end of the ToolboxItemCollection.
		/// </summary>
		/// <param name="value">
		/// An array of type ToolboxItem containing the objects to add to the collection.
		/// </param>
		/// <returns>None.</returns>
		/// <seealso cref="ToolboxItemCollection.Add"/>
		public void AddRange(ToolboxItem[] value)
		{
			// If one element fails, the loop stops there, and the elements already added stay in
			// the collection.
			for (int i = 0; (i < value.Length); i = (i + 1))
			{
				Add(value[i]);
			}
		}

		/// <summary>
		/// Adds the contents of another ToolboxItemCollection to the end of the collection.
		/// </summary>
		/// <param name="value">
		/// A ToolboxItemCollection containing the objects to add to the collection.
		/// </param>
		/// <returns>None.</returns>
		/// <seealso cref="ToolboxItemCollection.Add"/>
		public void AddRange(ToolboxItemCollection value)
		{
			for (int i = 0; (i < value.Count); i = (i + 1))
			{
				Add(value[i]);
			}
		}

		/// <summary>
		/// Gets a value indicating whether the 
		/// ToolboxItemCollection contains the specified ToolboxItem.
		/// </summary>
		/// <param name="value">The ToolboxItem to locate.</param>
		/// <returns>
		/// <see langword="true"/> if the ToolboxItem is contained in the collection; 
		/// otherwise, <see langword="false"/>.
		/// </returns>
		/// <seealso cref="ToolboxItemCollection.IndexOf"/>
		public bool Contains(ToolboxItem value)
		{
			// Matching uses Equals on the stored objects, so the result depends on how ToolboxItem
			// compares.
			return (List.Contains(value));
		}

		/// <summary>
		/// Copies the ToolboxItemCollection values to a one-dimensional <see cref="System.Array"/> instance at the 
		/// specified index.
		/// </summary>
		/// <param name="array"><para>The one-dimensional <see cref="System.Array"/> that is the destination of the values copied from ToolboxItemCollection .</para></param>
		/// <param name="index">The index in <paramref name="array"/> where copying begins.</param>
		/// <returns>None.</returns>
		/// <exception cref="System.ArgumentException"><para><paramref name="array"/> is multidimensional.</para> <para>-or-</para> <para>The number of elements in the <see cref="ToolboxItemCollection"/> is greater than the available space between <paramref name="index"/> and the end of <paramref name="array"/>.</para></exception>
		/// <exception cref="System.ArgumentNullException"><paramref name="array"/> is <see langword="null"/>. </exception>
		/// <exception cref="System.ArgumentOutOfRangeException"><paramref name="index"/> is less than <paramref name="array"/>'s lowbound. </exception>
		/// <seealso cref="System.Array"/>
		public void CopyTo(ToolboxItem[] array, int index)
		{
			List.CopyTo(array, index);
		}
		/// <summary>
		/// Gets the index in the collection of the specified ToolboxItem
		/// </summary>
		/// <param name="value">The ToolboxItem to look for</param>
		public int IndexOf(ToolboxItem value)
		{
			// Returns -1 when the item is not present.
			return (List.IndexOf(value));
		}

		/// <summary>
		/// Inserts a ToolboxItem into the 
		/// ToolboxItemCollection  at the specified index.
		/// </summary>
		/// <param name="index">The zero-based index where <paramref name="value"/> should be inserted.</param>
		/// <param name="value">The <see cref="ToolboxItem"/> to insert.</param>
		/// <returns>None.</returns>
		/// <seealso cref="ToolboxItemCollection.Add"/>
		public void Insert(int index, ToolboxItem value)
		{
			// The index may equal Count, which appends to the end. Anything larger throws
			// ArgumentOutOfRangeException.
			List.Insert(index, value);
		}

		/// <summary>
		/// Returns an enumerator that can iterate through 
		/// the ToolboxItemCollection .
		/// </summary>
		/// <returns>None.</returns>
		/// <seealso cref="System.Collections.IEnumerator"/>
		public new ToolboxItemEnumerator GetEnumerator()
		{
			// This hides the untyped CollectionBase enumerator, so foreach over the collection
			// gets a typed Current. Changing the collection while enumerating makes the next
			// MoveNext throw InvalidOperationException.
			return new ToolboxItemEnumerator(this);
		}

		/// <summary>
		/// Removes a member from the <see cref="ToolboxItemCollection"/>.
		/// </summary>
		/// <param name="value">The <see cref="ToolboxItem"/> value to remove from the <see cref="ToolboxItemCollection "/>.</param>
		/// <exception cref="System.ArgumentException"><paramref name="value"/> is not found in the Collection. </exception>
		public void Remove(ToolboxItem value)
		{
			List.Remove(value);
		}

		/// <summary>
		/// Enumerator
		/// </summary>
		public class ToolboxItemEnumerator : System.Collections.IEnumerator
		{
			private System.Collections.IEnumerator baseEnumerator;

			private System.Collections.IEnumerable temp;

			/// <summary>
			/// Enumerator constructor
			/// </summary>
			/// <param name="mappings">A ToolboxItemCollection we want to enumerate</param>
			public ToolboxItemEnumerator(ToolboxItemCollection mappings)
			{
				// The cast to IEnumerable calls the base CollectionBase enumerator rather than the
				// typed GetEnumerator above. Calling the typed one here would build this
				// enumerator again and recurse.
				this.temp =((System.Collections.IEnumerable)(mappings));
				this.baseEnumerator = temp.GetEnumerator();
			}
			/// <summary>
			/// Current (implements IEnumerator)
			/// </summary>
			public ToolboxItem Current
			{
				get
				{
					// Reading this before the first MoveNext, or after MoveNext has returned
					// false, throws InvalidOperationException.
					return ((ToolboxItem)(baseEnumerator.Current));
				}
			}

			/// <summary>
			/// The explicit implementation serves callers that only see IEnumerator and returns the
			/// item untyped.
			/// </summary>
			System.Object System.Collections.IEnumerator.Current
			{
				get
				{
					return (baseEnumerator.Current);
				}
			}

			/// <summary>
			/// MoveNext (implements IEnumerator)
			/// </summary>
			/// <returns>Returns true if the enumerator is successfully advanced to the next element.Otherwise false</returns>
			public bool MoveNext()
			{
				return (baseEnumerator.MoveNext());
			}
			/// <summary>
			/// MoveNext (implements IEnumerator)
			/// </summary>
			/// <returns>Returns true if the enumerator is successfully advanced to the next element.Otherwise false</returns>
			bool System.Collections.IEnumerator.MoveNext()
			{
				return (baseEnumerator.MoveNext());
			}
			/// <summary>
			/// Resets the enumerator (implements IEnumerator)
			/// </summary>
			public void Reset()
			{
				baseEnumerator.Reset();
			}
			/// <summary>
			/// Resets the enumerator (implements IEnumerator)
			/// </summary>
			void System.Collections.IEnumerator.Reset()
			{
				baseEnumerator.Reset();
			}
		}
	}
}
