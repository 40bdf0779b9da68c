using System;
using System.Collections;

namespace MiroRex.Mail
{
	/// <summary>
	/// SmtpServerCollection is a dynamically sizing, sequentially indexed and type safe list of SmtpServer objects.
	/// </summary>
	[Serializable]
	[CLSCompliant(true)]
	public class SmtpServerCollection : ICollection, IEnumerable, ICloneable
	{
		// Private Fields
		private SmtpServer[] items = null;
		/// <summary>
		/// size counts the live elements at the front of items; slots from size up to items.Length
		/// are spare and hold nothing meaningful.
		/// </summary>
		private int size;
		/// <summary>
		/// capacity is the growth step, not the current array length: each time the array fills it
		/// grows by this many slots.
		/// </summary>
		private int capacity;

		/// <summary>
		/// Initializes a new instance of the SmtpServerCollection class.
		/// </summary>
		public SmtpServerCollection() : this(10) 
		{

		}

		/// <summary>
		/// Initializes a new instance of the SmtpServerCollection class with the specified capacity.
		/// </summary>
		/// <param name="capacity">number of SmtpServer objects allocated at a time</param>
		public SmtpServerCollection(int capacity)
		{
			// Zero or a negative step would make the first Add grow the array by nothing or less
			// and then index past its end.
			if (capacity <= 0) 
			{ 
				throw(new ArgumentOutOfRangeException());
			}
			
			this.capacity = capacity;
			items = new SmtpServer[this.capacity];
			size = 0;
		}

		/// <summary>
		/// Initializes a new instance of the SmtpServerCollection class as a copy of the provided SmtpServerCollection.
		/// </summary>
		/// <param name="items">A SmtpServerCollection to initialize this new instance of the SmtpServerCollection class.</param>
		public SmtpServerCollection(SmtpServerCollection items) : this(items.capacity) 
		{
			// Only the elements are copied; the new array starts at the source's growth step and
			// grows again through Add as needed.
			foreach (SmtpServer item in items) 
			{
				Add(item);
			}
		}

		/// <summary>
		/// Gets or sets the SmtpServer at the specified index.
		/// </summary>
		/// <param name="index">index location of the SmtpServer object</param>
		/// <value>SmtpServer object being accessed</value>
		public virtual SmtpServer this[int index] 
		{
			get 
			{
				// The bound is size, not items.Length, so spare slots past the last element cannot
				// be read or written.
				if (index < 0 || index >= size) 
				{ 
					throw(new ArgumentOutOfRangeException());
				}
				return items[index];
			}
			set 
			{
				if (index < 0 || index >= size) 
				{ 
					throw(new ArgumentOutOfRangeException());
				}
				items[index] = value;
			}
		}

		/// <summary>
		/// Adds the specified SmtpServer object to the SmtpServerCollection.
		/// </summary>
		/// <param name="item">The SmtpServer object to add to the SmtpServerCollection.</param>
		/// <returns>Index location of the added SmtpServer object.</returns>
		public virtual int Add(SmtpServer item)
		{
			// When the array is full it grows by the capacity step; with the default of 10, an
			// eleventh Add moves ten items into a new array of 20.
			if (size == items.Length) 
			{
				SmtpServer[] temp = new SmtpServer[items.Length + capacity];
				Array.Copy(items, 0, temp, 0, size);
				items = temp;
			}
			items[size] = item;
			// Post-increment returns the slot just filled, which is the old size.
			return size++;
		}
		
		/// <summary>
		/// Adds an SmtpServer with the specified host name to the SmtpServerCollection.
		/// </summary>
		/// <param name="hostName">SmtpServer host name to add to the collection.</param>
		/// <returns>Index location of the added SmtpServer.</returns>
		public virtual int Add(string hostName)
		{
			return Add(new SmtpServer(hostName));
		}

		/// <summary>
		/// Adds an SmtpServer with the specified port number to the SmtpServerCollection.
		/// </summary>
		/// <param name="port">SmtpServer port number to add to the collection.</param>
		/// <returns>Index location of the added SmtpServer.</returns>
		public virtual int Add(int port)
		{
			return Add(new SmtpServer(port));
		}

		/// <summary>
		/// Adds an SmtpServer with the specified host name and port number to the SmtpServerCollection.
		/// </summary>
		/// <param name="hostName">SmtpServer host name to add to the collection.</param>
		/// <param name="port">SmtpServer port number to add to the collection.</param>
		/// <returns>Index location of the added SmtpServer.</returns>
		public virtual int Add(string hostName, int port)
		{
			return Add(new SmtpServer(hostName, port));
		}

		/// <summary>
		/// Adds the elements of a SmtpServer array to the end of the SmtpServerCollection.
		/// </summary>
		/// <param name="items">SmtpServer array to add to the end of the SmtpServerCollection.</param>
		/// <returns>Nothing.</returns>
		public virtual void AddRange(SmtpServer[] items)
		{
			// Each item goes through Add one at a time, so a large array may cause several growth
			// steps in turn.
			foreach(SmtpServer item in items)
			{
				Add(item);
			}
		}

		/// <summary>
		/// Removes the first occurrence of the specified SmtpServer object from the SmtpServerCollection.
		/// </summary>
		/// <param name="item">The SmtpServer object to remove from the SmtpServerCollection.</param>
		/// <returns>Index location of the SmtpServer object removed. Returns -1 if the SmtpServer object is not found in the SmtpServerCollection.</returns>
		public virtual int Remove(SmtpServer item)
		{
			// Only the first match is removed; later duplicates stay in the collection.
			int index = IndexOf(item);
			if (index != -1) 
			{
				RemoveAt(index);
				return index;
			}
			return -1;
		}

		/// <summary>
		/// Removes the SmtpServer at the specified index from the SmtpServerCollection.
		/// </summary>
		/// <param name="index">The index of the SmtpServer to remove from the SmtpServerCollection.</param>
		/// <returns>Nothing.</returns>
		public virtual void RemoveAt(int index) 
		{ 
			if (index < 0 || index >= size) 
			{ 
				throw(new ArgumentOutOfRangeException());
			}
		
			// size is lowered before the shift, so size - index is exactly the number of elements
			// after the removed one; removing the last element skips the shift.
			if (index < --size) 
			{
				Array.Copy(items, index + 1, items, index, size - index);
			}
			
			// The array is cut down to exactly size slots after every removal, so the next Add
			// always has to grow it again.
			SmtpServer[] temp = new SmtpServer[size];
			Array.Copy(items, 0, temp, 0, size);
			items = temp;
		}

		/// <summary>
		/// Inserts an SmtpServer object into the SmtpServerCollection at the specified index.
		/// </summary>
		/// <param name="index">The index location where the SmtpServer will be inserted.</param>
		/// <param name="item">The SmtpServer object to insert into the SmtpServerCollection.</param>
		/// <returns>Nothing.</returns>
		public virtual void Insert(int index, SmtpServer item) 
		{
			// An index equal to size appends at the end, also on an empty collection.
			if (index < 0 || index > size) 
			{ 
				throw(new ArgumentOutOfRangeException());
			}

			if (size == items.Length) 
			{
				SmtpServer[] temp = new SmtpServer[items.Length + capacity];
				Array.Copy(items, 0, temp, 0, size);
				items = temp;
			}
			// Elements from index onward move up one slot to make room; the growth step above
			// ensures that slot exists.
			if (index < size) 
			{
				Array.Copy(items, index, items, index + 1, size - index);
			}
			items[index] = item;
			size++;
		}

		/// <summary>
		/// Inserts the elements of an array into the SmtpServerCollection at the specified index.
		/// </summary>
		/// <param name="index">The index location where the SmtpServer array elements will be inserted.</param>
		/// <param name="items">The SmtpServer array to insert into the SmtpServerCollection.</param>
		/// <returns>Nothing.</returns>
		public virtual void InsertRange(int index, SmtpServer[] items) 
		{
			foreach (SmtpServer item in items) 
			{
				// index moves forward with each item, so the inserted items keep their order in
				// the array.
				Insert(index++, item);
			}
		}
	
		/// <summary>
		/// Determines whether an element is in the SmtpServerCollection.
		/// </summary>
		/// <param name="item">The SmtpServer object to locate in the SmtpServerCollection.</param>
		/// <returns>true if item is found in the SmtpServerCollection; otherwise, false.</returns>
		public virtual bool Contains(SmtpServer item) 
		{
			// This searches only the live elements, not the spare slots past size, which hold null.
			return IndexOf(item) != -1;
		}

		/// <summary>
		/// Searches for the specified SmtpServer object and returns the zero-based index of the first occurrence within the SmtpServerCollection.
		/// </summary>
		/// <param name="item">The SmtpServer object to locate in the SmtpServerCollection.</param>
		/// <returns>The zero-based index of the first occurrence of item within the entire SmtpServerCollection.</returns>
		public virtual int IndexOf(SmtpServer item) 
		{
			return IndexOf(item, 0, size);
		}

		/// <summary>
		/// Searches for the specified SmtpServer object and returns the zero-based index of the first occurrence within the SmtpServerCollection.
		/// </summary>
		/// <param name="item">The SmtpServer object to locate in the SmtpServerCollection.</param>
		/// <param name="startIndex">The zero-based starting index of the search.</param>
		/// <returns>The zero-based index of the first occurrence of item within the SmtpServerCollection.</returns>
		public virtual int IndexOf(SmtpServer item, int startIndex) 
		{
			// The count runs from startIndex to the end of the live elements, so a startIndex of 3
			// with 5 elements searches 2 slots.
			return IndexOf(item, startIndex, size - startIndex);
		}

		/// <summary>
		/// Searches for the specified SmtpServer object and returns the zero-based index of the first occurrence within SmtpServerCollection.
		/// </summary>
		/// <param name="item">The SmtpServer object to locate in the SmtpServerCollection.</param>
		/// <param name="startIndex">The zero-based starting index of the search.</param>
		/// <param name="count">The number of SmtpServer values to search through in the SmtpServerCollection.</param>
		/// <returns>The zero-based index of the first occurrence of item within the SmtpServerCollection.</returns>
		public virtual int IndexOf(SmtpServer item, int startIndex, int count)
		{
			return Array.IndexOf(items, item, startIndex, count);
		}
		
		/// <summary>
		/// Searches for the specified SmtpServer object and returns the zero-based index of the last occurrence within the SmtpServerCollection.
		/// </summary>
		/// <param name="item">The SmtpServer object to locate in the SmtpServerCollection.</param>
		/// <returns>The zero-based index of the last occurrence of item within the SmtpServerCollection.</returns>
		public virtual int LastIndexOf(SmtpServer item)
		{
			// An empty collection returns -1 directly, since a start index of size - 1 would be
			// -1.
			if (size == 0)
			{
				return -1;
			}
			return LastIndexOf(item, size - 1, size);
		}

		/// <summary>
		/// Searches for the specified SmtpServer object and returns the zero-based index of the last occurrence within SmtpServerCollection.
		/// </summary>
		/// <param name="item">The SmtpServer object to locate in the SmtpServerCollection.</param>
		/// <param name="startIndex">The zero-based starting index of the backward search.</param>
		/// <returns>The zero-based index of the last occurrence of item within the SmtpServerCollection.</returns>
		public virtual int LastIndexOf(SmtpServer item, int startIndex)
		{
			// A backward search from startIndex covers startIndex + 1 slots, down to index 0.
			return LastIndexOf(item, startIndex, startIndex + 1);
		}
	
		/// <summary>
		/// Searches for the specified SmtpServer object and returns the zero-based index of the last occurrence within SmtpServerCollection.
		/// </summary>
		/// <param name="item">The SmtpServer object to locate in the SmtpServerCollection.</param>
		/// <param name="startIndex">The zero-based starting index of the backward search.</param>
		/// <param name="count">The number of SmtpServer values to search through in the SmtpServerCollection.</param>
		/// <returns>The zero-based index of the last occurrence of item within the SmtpServerCollection.</returns>
		public virtual int LastIndexOf(SmtpServer item, int startIndex, int count)
		{ 
			return Array.LastIndexOf(items, item, startIndex, count);
		}

		/// <summary>
		/// Reverses the order of the elements in the entire SmtpServerCollection.
		/// </summary>
		/// <returns>Nothing.</returns>
		public virtual void Reverse()
		{
			Reverse(0, size);
		}
	
		/// <summary>
		/// Reverses the order of the elements in the specified range.
		/// </summary>
		/// <param name="index">The zero-based starting index of the range to reverse.</param>
		/// <param name="count">The number of elements in the range to reverse.</param>
		/// <returns>Nothing.</returns>
		public virtual void Reverse(int index, int count)
		{
			// Neither this nor IndexOf with explicit bounds checks the range against size, only
			// against the array length.
			Array.Reverse(items, index, count);
		}

		/// <summary>
		/// Sorts the elements in the entire SmtpServerCollection.
		/// </summary>
		/// <returns>Nothing.</returns>
		public virtual void Sort()
		{
			Sort(Comparer.Default, 0, size);
		}

		/// <summary>
		/// Sorts the elements in the entire SmtpServerCollection using the specified IComparer.
		/// </summary>
		/// <param name="comparer">The IComparer implementation to use when comparing SmtpServer values.</param>
		/// <returns>Nothing.</returns>
		public virtual void Sort(IComparer comparer)
		{
			Sort(comparer, 0, size);
		}
		
		/// <summary>
		/// Sorts the elements in the SmtpServerCollection using the specified IComparer.
		/// </summary>
		/// <param name="comparer">The IComparer implementation to use when comparing SmtpServer values.</param>
		/// <param name="index">The zero-based starting index of the range to sorted.</param>
		/// <param name="count">The number of elements in the range to sorted.</param>
		/// <returns>Nothing.</returns>
		public virtual void Sort(IComparer comparer, int index, int count) 
		{ 
			// An index equal to size names an empty range, so sorting an empty collection with
			// Sort() does nothing.
			if (index < 0 || index > size || count < 0) 
			{ 
				throw(new ArgumentOutOfRangeException());
			} else if ((size - index) < count) 
			{ 
				throw(new ArgumentException());
			} else 
			{
				Array.Sort(items, index, count, comparer);
			}
		}
	
		/// <summary>
		/// Removes all the elements from the SmtpServerCollection.
		/// </summary>
		/// <returns>Nothing.</returns>
		public virtual void Clear()
		{
			// Slots are cleared so the array stops holding references to removed elements; the
			// array keeps its length.
			Array.Clear(items, 0, size);
			size = 0;
		}
	
		/// <summary>
		/// Copies the entire list to a compatible one-dimensional array, starting at the beginning of the target array.
		/// </summary>
		/// <param name="array">The one-dimensional array of type SmtpServer to copy to.</param>
		/// <returns>Nothing.</returns>
		public virtual void CopyTo(Array array) 
		{
			CopyTo(array, 0, 0, size);
		}

		/// <summary>
		/// Copies the entire list to a compatible one-dimensional array, starting at the specified index of the target array.
		/// </summary>
		/// <param name="array">The one-dimensional Array that is the destination of the elements copied from SmtpServerCollection. The Array must have zero-based indexing.</param>
		/// <param name="arrayIndex">The zero-based index in array at which copying begins.</param>
		/// <returns>Nothing.</returns>
		public virtual void CopyTo(Array array, int arrayIndex) 
		{
			CopyTo(array, arrayIndex, 0, size); 
		}
	
		/// <summary>
		/// Copies a range of elements from the SmtpServerCollection to a compatible one-dimensional array, starting at the specified index of the target array.
		/// </summary>
		/// <param name="array">The one-dimensional Array that is the destination of the elements copied from SmtpServerCollection. The Array must have zero-based indexing.</param>
		/// <param name="arrayIndex">The zero-based index in array at which copying begins.</param>
		/// <param name="index">The zero-based index in the source SmtpServerCollection at which copying begins.</param>
		/// <param name="count">The number of elements to copy.</param>
		/// <returns>Nothing.</returns>
		public virtual void CopyTo(Array array, int arrayIndex, int index, int count) 
		{
			// Only the source range is checked here; Array.Copy checks the destination bounds and
			// element type.
			if ((size - index) < count) 
			{
				throw(new ArgumentException());
			} else 
			{
				Array.Copy(items, index, array, arrayIndex, count);
			}
		}
		
		/// <summary>
		/// Creates a shallow copy of the SmtpServerCollection.
		/// </summary>
		/// <returns>A shallow copy of the SmtpServerCollection.</returns>
		public virtual object Clone()
		{
			// The clone gets a new array of the same length but shares the SmtpServer objects
			// themselves.
			SmtpServerCollection collection = new SmtpServerCollection();
			collection.size = size;
			collection.capacity = capacity;
			collection.items = new SmtpServer[items.Length];
			
			Array.Copy(items,0,collection.items,0,size);
			
			return collection;
		}
		
		/// <summary>
		/// Copies the SmtpServer elements to a new array.
		/// </summary>
		/// <returns>Array of SmtpServer objects containing copies of the elements of the SmtpServerCollection.</returns>
		public virtual object[] ToArray() 
		{
			object[] array = new object[size];
			Array.Copy(items, 0, array, 0, size);
			return array;
		}

		/// <summary>
		/// Copies the SmtpServer elements to a new array of a specified type.
		/// </summary>
		/// <param name="type">The Type of the destination array to create and copy SmtpSerer elements to.</param>
		/// <returns>Array of the specified type containing copies of the SmtpServer elements of the SmtpServerCollection.</returns>
		public virtual Array ToArray(Type type) 
		{
			// The array's element type must accept SmtpServer references, otherwise Array.Copy
			// throws.
			Array array = Array.CreateInstance(type, size);
			Array.Copy(items, 0, array, 0, size);
			return array;
		}

		/// <summary>
		/// Returns an enumerator that can iterate through the SmtpServerCollection.
		/// </summary>
		/// <returns>An IEnumerator for the entire SmtpServerCollection.</returns>
		public virtual IEnumerator GetEnumerator() 
		{
			return new SmtpServerCollectionEnumerator(this);
		}

		/// <summary>
		/// Returns an enumerator that iterates through the SmtpServerCollection.
		/// </summary>
		/// <param name="index">The zero-based index of where the enumerator should start within the SmtpServerCollection.</param>
		/// <param name="count">The number of SmtpServer elements from the index that should be included in the enumeration.</param>
		/// <returns>An IEnumerator for the range of elements in the SmtpServerCollection starting at index and ending at index + count - 1.</returns>
		public virtual IEnumerator GetEnumerator(int index, int count)
		{
			return new SmtpServerCollectionEnumerator(this, index, count);
		}

		/// <summary>
		/// Returns a thread-safe (synchronized) SmtpServerCollection.
		/// </summary>
		/// <returns>A SmtpServerCollection wrapper that is synchronized (thread-safe).</returns>
		public static SmtpServerCollection Synchronized() 
		{
			// This wraps a fresh, empty collection that no other code holds.
			return new SyncSmtpServerCollection(new SmtpServerCollection());
		}
		
		/// <summary>
		/// Returns a thread-safe (synchronized) SmtpServerCollection.
		/// </summary>
		/// <param name="smtpServerCollection">The SmtpServerCollection to synchronized (make thread-safe).</param>
		/// <returns>A SmtpServerCollection wrapper that is synchronized (thread-safe).</returns>
		public static SmtpServerCollection Synchronized(SmtpServerCollection smtpServerCollection) 
		{
			return new SyncSmtpServerCollection(smtpServerCollection);
		}

		/// <summary>
		/// Returns a read-only SmtpServerCollection.
		/// </summary>
		/// <param name="smtpServerCollection">The SmtpServerCollection to have a read-only wrapper return.</param>
		/// <returns>A SmtpServerCollection wrapper that is read-only.</returns>
		public static SmtpServerCollection ReadOnly(SmtpServerCollection smtpServerCollection) 
		{
			return new ReadOnlySmtpServerCollection(smtpServerCollection);
		}
	
		/// <summary>
		/// Returns a fixed sized SmtpServerCollection.
		/// </summary>
		/// <param name="smtpServerCollection">The SmtpServerCollection to have a fixed size wrapper return.</param>
		/// <returns>A SmtpServerCollection wrapper that is fixed size.</returns>
		public static SmtpServerCollection FixedSize(SmtpServerCollection smtpServerCollection) 
		{
			return new FixedSizeSmtpServerCollection(smtpServerCollection);
		}

		/// <summary>
		/// Current number of elements in the SmtpServerCollection.
		/// </summary>
		public virtual int Count 
		{
			get { return size; }
		}
	
		/// <summary>
		/// Gets the number of elements SmtpServerCollection allocates at a time.
		/// </summary>
		public virtual int Capacity 
		{
			get { return capacity; }
		}

		/// <summary>
		/// Gets value indicating whether the SmtpServerCollection is read-only. true if the SmtpServerCollection  is read-only; otherwise, false.
		/// </summary>
		public virtual bool IsReadOnly 
		{
			get { return false; }
		}

		/// <summary>
		/// Gets value indicating whether the SmtpServerCollection has a fixed size. true if the SmtpServerCollection has a fixed size; otherwise, false.
		/// </summary>
		public virtual bool IsFixedSize 
		{
			get { return false; }
		}

		/// <summary>
		/// Gets value indicating whether access to the SmtpServerCollection is synchronized (thread-safe). true if access to the SmtpServerCollection is synchronized (thread-safe); otherwise, false.
		/// </summary>
		public virtual bool IsSynchronized 
		{
			get { return false; }
		}

		/// <summary>
		/// Gets an object that can be used to synchronize access to the SmtpServerCollection.
		/// </summary>
		public virtual object SyncRoot 
		{
			// The collection itself is the lock object, so wrappers and callers that lock on
			// SyncRoot all take the same lock.
			get { return this; }
		}
	
		#region SyncSmtpServerCollection Private Class
		/// <summary>
		/// This wrapper's own base array is never used: every call goes to the wrapped collection
		/// under its SyncRoot lock.
		/// </summary>
		[Serializable]
		[CLSCompliant(true)]
		private sealed class SyncSmtpServerCollection : SmtpServerCollection 
		{
			/// <summary>
			/// Every override must go through this field; a member left without an override would
			/// act on the wrapper's own empty base state.
			/// </summary>
			private SmtpServerCollection smtpServerCollection = null;
		
			#region Constructors
			private SyncSmtpServerCollection() 
			{
				
			}

			internal SyncSmtpServerCollection(SmtpServerCollection smtpServerCollection) 
			{
				this.smtpServerCollection = smtpServerCollection;
			}
			#endregion
		
			#region Public Methods
			public override SmtpServer this[int index] 
			{
				get 
				{
					SmtpServer smtpServer = null;
					lock (smtpServerCollection.SyncRoot) 
					{
						smtpServer = smtpServerCollection[index];
					}
					return smtpServer;
				}
				set 
				{
					lock (smtpServerCollection.SyncRoot) 
					{
						smtpServerCollection[index] = value;
					}
				}
			}
		
			public override int Add(SmtpServer item)
			{
				int index = 0;
				lock (smtpServerCollection.SyncRoot) 
				{
					index = smtpServerCollection.Add(item);
				}
				return index;
			}						
		
			public override int Add(string hostName)
			{
				int index = 0;
				lock (smtpServerCollection.SyncRoot) 
				{
					index = smtpServerCollection.Add(hostName);
				}
				return index;
			}

			public override int Add(int port)
			{
				int index = 0;
				lock (smtpServerCollection.SyncRoot) 
				{
					index = smtpServerCollection.Add(port);
				}
				return index;
			}
		
			public override int Add(string hostName, int port)
			{
				int index = 0;
				lock (smtpServerCollection.SyncRoot) 
				{
					index = smtpServerCollection.Add(hostName, port);
				}
				return index;
			}
		
			public override void AddRange(SmtpServer[] items)
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.AddRange(items);
				}
			}
		
			public override int Remove(SmtpServer item)
			{
				int index = 0;
				lock (smtpServerCollection.SyncRoot) 
				{
					index = smtpServerCollection.Remove(item);
				}
				return index;
			}

			public override void RemoveAt(int index)
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.RemoveAt(index);
				}
			}

			public override void Insert(int index, SmtpServer item) 
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.Insert(index, item);
				}
			}
		
			public override void InsertRange(int index, SmtpServer[] items) 
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.InsertRange(index, items); 
				}
			}
		
			public override bool Contains(SmtpServer item) 
			{
				bool result;
				lock (smtpServerCollection.SyncRoot) 
				{
					result = smtpServerCollection.Contains(item);
				}
				return result;
			}
		
			public override int IndexOf(SmtpServer item) 
			{
				int result;
				lock (smtpServerCollection.SyncRoot) 
				{
					result = smtpServerCollection.IndexOf(item);
				}
				return result;
			}

			public override int IndexOf(SmtpServer item, int startIndex) 
			{
				int result;
				lock (smtpServerCollection.SyncRoot) 
				{
					result = smtpServerCollection.IndexOf(item, startIndex);
				}
				return result;
			}

			public override int IndexOf(SmtpServer item, int startIndex, int count)
			{
				int result;
				lock (smtpServerCollection.SyncRoot) 
				{
					result = smtpServerCollection.IndexOf(item, startIndex, count);
				}
				return result;
			}
		
			public override int LastIndexOf(SmtpServer item)
			{
				int result;
				lock (smtpServerCollection.SyncRoot) 
				{
					result = smtpServerCollection.LastIndexOf(item);
				}
				return result;
			}

			public override int LastIndexOf(SmtpServer item, int startIndex)
			{
				int result;
				lock (smtpServerCollection.SyncRoot) 
				{
					result = smtpServerCollection.LastIndexOf(item, startIndex);
				}
				return result;
			}

			public override int LastIndexOf(SmtpServer item, int startIndex, int count)
			{ 
				int result;
				lock (smtpServerCollection.SyncRoot) 
				{
					result = smtpServerCollection.LastIndexOf(item, startIndex, count);
				}
				return result;
			}

			public override void Reverse()
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.Reverse();
				}
			}

			public override void Reverse(int index, int count)
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.Reverse(index, count);
				}
			}
				
			public override void Sort()
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.Sort();
				}
			}

			public override void Sort(IComparer comparer)
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.Sort(comparer);
				}
			}
		
			public override void Sort(IComparer comparer, int index, int count) 
			{ 
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.Sort(comparer, index, count);
				}
			}

			public override void Clear()
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.Clear();
				}
			}
		
			public override void CopyTo(Array array) 
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.CopyTo(array);
				}
			}

			public override void CopyTo(Array array, int arrayIndex) 
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.CopyTo(array, arrayIndex); 
				}
			}

			public override void CopyTo(Array array, int arrayIndex, int index, int count) 
			{
				lock (smtpServerCollection.SyncRoot) 
				{
					smtpServerCollection.CopyTo(array, arrayIndex, index, count);
				}
			}
		
			public override object Clone()
			{
				object collection;
				lock (smtpServerCollection.SyncRoot) 
				{
					collection = smtpServerCollection.Clone();
				}
				return collection;
			}
		
			public override object[] ToArray() 
			{
				object[] result;
				lock (smtpServerCollection.SyncRoot) 
				{
					result = smtpServerCollection.ToArray();
				}
				return result;
			}

			public override Array ToArray(Type type) 
			{
				Array result;
				lock (smtpServerCollection.SyncRoot) 
				{
					result = smtpServerCollection.ToArray(type);
				}
				return result;
			}

			/// <summary>
			/// Only creating the enumerator is locked; moving through it later runs without the
			/// lock, so callers must lock SyncRoot themselves while iterating.
			/// </summary>
			public override IEnumerator GetEnumerator() 
			{
				IEnumerator result;
				lock (smtpServerCollection.SyncRoot) 
				{
					result = smtpServerCollection.GetEnumerator();
				}
				return result;
			}
		
			public override IEnumerator GetEnumerator(int index, int count)
			{
				IEnumerator result;
				lock (smtpServerCollection.SyncRoot) 
				{
					result = smtpServerCollection.GetEnumerator(index, count);
				}
				return result;
			}
			#endregion

			#region Private Properties
			public override int Count 
			{
				get 
				{
					int result;
					lock (smtpServerCollection.SyncRoot) 
					{
						// Count is read rather than the field, so a wrapper around another wrapper
						// reports the innermost collection's count.
						result = smtpServerCollection.Count;
					}
					return result;
				}
			}
		
			public override int Capacity 
			{
				get 
				{
					int result;
					lock (smtpServerCollection.SyncRoot) 
					{
						result = smtpServerCollection.Capacity;
					}
					return result;
				}
			}
			
			public override bool IsReadOnly 
			{
				get { return smtpServerCollection.IsReadOnly; }
			}
		
			public override bool IsFixedSize 
			{
				get { return smtpServerCollection.IsFixedSize; }
			}
		
			public override bool IsSynchronized 
			{
				get { return true; }
			}

			public override object SyncRoot 
			{
				get { return smtpServerCollection.SyncRoot; }
			}
			#endregion
		}
		#endregion
		
		#region ReadOnlySmtpServerCollection Private Class
		/// <summary>
		/// Calls that add, remove, replace, reorder or clear throw NotSupportedException; reads are
		/// passed through to the wrapped collection.
		/// </summary>
		[Serializable]
		[CLSCompliant(true)]
		private sealed class ReadOnlySmtpServerCollection : SmtpServerCollection 
		{
			private SmtpServerCollection smtpServerCollection = null;

			#region Constructors
			private ReadOnlySmtpServerCollection() 
			{
				
			}

			internal ReadOnlySmtpServerCollection(SmtpServerCollection smtpServerCollection) 
			{
				this.smtpServerCollection = smtpServerCollection;
			}
			#endregion
		
			#region Public Methods
			public override SmtpServer this[int index] 
			{
				get 
				{
					return smtpServerCollection[index];
				}
				set 
				{
					throw(new NotSupportedException());
				}
			}

			public override int Add(SmtpServer item)
			{
				throw(new NotSupportedException());
			}						
		
			public override int Add(string hostName)
			{
				throw(new NotSupportedException());
			}
		
			public override int Add(int port)
			{
				throw(new NotSupportedException());
			}
		
			public override int Add(string hostName, int port)
			{
				throw(new NotSupportedException());
			}
		
			public override void AddRange(SmtpServer[] items)
			{
				throw(new NotSupportedException());
			}

			public override int Remove(SmtpServer item)
			{
				throw(new NotSupportedException());
			}

			public override void RemoveAt(int index)
			{
				throw(new NotSupportedException());
			}
		
			public override void Insert(int index, SmtpServer item) 
			{
				throw(new NotSupportedException());
			}
		
			public override void InsertRange(int index, SmtpServer[] items) 
			{
				throw(new NotSupportedException());
			}

			public override bool Contains(SmtpServer item) 
			{
				return smtpServerCollection.Contains(item);
			}
		
			public override int IndexOf(SmtpServer item) 
			{
				return smtpServerCollection.IndexOf(item);
			}

			public override int IndexOf(SmtpServer item, int startIndex) 
			{
				return smtpServerCollection.IndexOf(item, startIndex);
			}
		
			public override int IndexOf(SmtpServer item, int startIndex, int count)
			{
				return smtpServerCollection.IndexOf(item, startIndex, count);
			}

			public override int LastIndexOf(SmtpServer item)
			{ 
				return smtpServerCollection.LastIndexOf(item);
			}
				
			public override int LastIndexOf(SmtpServer item, int startIndex)
			{
				return smtpServerCollection.LastIndexOf(item, startIndex);
			}
		
			public override int LastIndexOf(SmtpServer item, int startIndex, int count)
			{
				return smtpServerCollection.LastIndexOf(item, startIndex, count);
			}
		
			/// <summary>
			/// Reverse and Sort throw too, so the order of a read-only collection cannot change.
			/// </summary>
			public override void Reverse()
			{
				throw(new NotSupportedException());
			}

			public override void Reverse(int index, int count)
			{
				throw(new NotSupportedException());
			}
		
			public override void Sort()
			{
				throw(new NotSupportedException());
			}

			public override void Sort(IComparer comparer)
			{
				throw(new NotSupportedException());
			}
		
			public override void Sort(IComparer comparer, int index, int count) 
			{ 
				throw(new NotSupportedException());
			}

			public override void Clear()
			{
				throw(new NotSupportedException());
			}
		
			public override void CopyTo(Array array) 
			{ 
				smtpServerCollection.CopyTo(array);
			}

			public override void CopyTo(Array array, int arrayIndex) 
			{ 
				smtpServerCollection.CopyTo(array, arrayIndex); 
			}

			public override void CopyTo(Array array, int arrayIndex, int index, int count) 
			{
				smtpServerCollection.CopyTo(array, arrayIndex, index, count);
			}
		
			public override object Clone()
			{
				// The clone is a second wrapper over the same collection, not a copy of its
				// elements.
				ReadOnlySmtpServerCollection collection = new ReadOnlySmtpServerCollection(smtpServerCollection);
				return collection;
			}
		
			public override object[] ToArray() 
			{ 
				return smtpServerCollection.ToArray();
			}

			public override Array ToArray(Type type) 
			{ 
				return smtpServerCollection.ToArray(type); 
			}

			public override IEnumerator GetEnumerator() 
			{
				return smtpServerCollection.GetEnumerator();
			}
		
			public override IEnumerator GetEnumerator(int index, int count)
			{ 
				return smtpServerCollection.GetEnumerator(index, count);
			}
			#endregion

			#region Private Properties
			public override int Count 
			{
				get { return smtpServerCollection.Count; }
			}
		
			public override int Capacity 
			{
				get { return smtpServerCollection.Capacity; }
			}
			
			public override bool IsReadOnly 
			{
				get { return true; }
			}
		
			public override bool IsFixedSize 
			{
				get { return smtpServerCollection.IsFixedSize; }
			}
		
			public override bool IsSynchronized 
			{
				get { return smtpServerCollection.IsSynchronized; }
			}

			public override object SyncRoot 
			{
				get { return smtpServerCollection.SyncRoot; }
			}
			#endregion
		}
		#endregion
		
		#region FixedSizeSmtpServerCollection Private Class
		/// <summary>
		/// The number of elements cannot change through this wrapper, but the indexer setter and
		/// reordering still reach the wrapped collection.
		/// </summary>
		[Serializable]
		[CLSCompliant(true)]
		private sealed class FixedSizeSmtpServerCollection : SmtpServerCollection 
		{
			private SmtpServerCollection smtpServerCollection = null;

			#region Constructors
			private FixedSizeSmtpServerCollection() 
			{
				
			}

			internal FixedSizeSmtpServerCollection(SmtpServerCollection smtpServerCollection) 
			{
				this.smtpServerCollection = smtpServerCollection;
			}
			#endregion
		
			#region Public Methods
			public override SmtpServer this[int index] 
			{
				get 
				{
					return smtpServerCollection[index];
				}
				set 
				{
					// Replacing an element keeps the count the same, so it is allowed here.
					smtpServerCollection[index] = value;
				}
			}

			public override int Add(SmtpServer item)
			{
				throw(new NotSupportedException());
			}						
		
			public override int Add(string hostName)
			{
				throw(new NotSupportedException());
			}
		
			public override int Add(int port)
			{
				throw(new NotSupportedException());
			}
		
			public override int Add(string hostName, int port)
			{
				throw(new NotSupportedException());
			}
		
			public override void AddRange(SmtpServer[] items)
			{
				throw(new NotSupportedException());
			}

			public override int Remove(SmtpServer item)
			{
				throw(new NotSupportedException());
			}

			public override void RemoveAt(int index)
			{
				throw(new NotSupportedException());
			}
		
			public override void Insert(int index, SmtpServer item) 
			{
				throw(new NotSupportedException());
			}
		
			public override void InsertRange(int index, SmtpServer[] items) 
			{
				throw(new NotSupportedException());
			}

			public override bool Contains(SmtpServer item) 
			{
				return smtpServerCollection.Contains(item);
			}
		
			public override int IndexOf(SmtpServer item) 
			{
				return smtpServerCollection.IndexOf(item);
			}

			public override int IndexOf(SmtpServer item, int startIndex) 
			{
				return smtpServerCollection.IndexOf(item, startIndex);
			}
		
			public override int IndexOf(SmtpServer item, int startIndex, int count)
			{
				return smtpServerCollection.IndexOf(item, startIndex, count);
			}

			public override int LastIndexOf(SmtpServer item)
			{ 
				return smtpServerCollection.LastIndexOf(item);
			}
				
			public override int LastIndexOf(SmtpServer item, int startIndex)
			{
				return smtpServerCollection.LastIndexOf(item, startIndex);
			}
		
			public override int LastIndexOf(SmtpServer item, int startIndex, int count)
			{
				return smtpServerCollection.LastIndexOf(item, startIndex, count);
			}
		
			public override void Reverse()
			{
				smtpServerCollection.Reverse();
			}

			public override void Reverse(int index, int count)
			{
				smtpServerCollection.Reverse(index, count);
			}
		
			public override void Sort()
			{
				smtpServerCollection.Sort();
			}

			public override void Sort(IComparer comparer)
			{
				smtpServerCollection.Sort(comparer);
			}
		
			public override void Sort(IComparer comparer, int index, int count) 
			{ 
				smtpServerCollection.Sort(comparer, index, count);
			}

			public override void Clear()
			{
				throw(new NotSupportedException());
			}
		
			public override void CopyTo(Array array) 
			{
				smtpServerCollection.CopyTo(array);
			}

			public override void CopyTo(Array array, int arrayIndex) 
			{ 
				smtpServerCollection.CopyTo(array, arrayIndex); 
			}

			public override void CopyTo(Array array, int arrayIndex, int index, int count) 
			{
				smtpServerCollection.CopyTo(array, arrayIndex, index, count); 
			}
		
			public override object Clone()
			{
				FixedSizeSmtpServerCollection collection = new FixedSizeSmtpServerCollection(smtpServerCollection);
				return collection;
			}
		
			public override object[] ToArray() 
			{ 
				return smtpServerCollection.ToArray(); 
			}

			public override Array ToArray(Type type) 
			{ 
				return smtpServerCollection.ToArray(type); 
			}

			public override IEnumerator GetEnumerator() 
			{
				return smtpServerCollection.GetEnumerator();
			}
		
			public override IEnumerator GetEnumerator(int index, int count)
			{
				return smtpServerCollection.GetEnumerator(index, count);
			}
			#endregion

			#region Private Properties
			public override int Count 
			{
				get { return smtpServerCollection.Count; }
			}
		
			public override int Capacity 
			{
				get { return smtpServerCollection.Capacity; }
			}
			
			public override bool IsReadOnly 
			{
				get { return smtpServerCollection.IsReadOnly; }
			}
		
			public override bool IsFixedSize 
			{
				get { return true; }
			}
		
			public override bool IsSynchronized 
			{
				get { return smtpServerCollection.IsSynchronized; }
			}

			public override object SyncRoot 
			{
				get { return smtpServerCollection.SyncRoot; }
			}
			#endregion
		}
		#endregion
		
		#region SmtpServerCollectionEnumerator Private Class
		/// <summary>
		/// The enumerator keeps no snapshot; it reads through the collection's indexer, so changes
		/// during enumeration show up or cause out-of-range errors.
		/// </summary>
		[Serializable]
		[CLSCompliant(true)]
		private sealed class SmtpServerCollectionEnumerator : IEnumerator 
		{
			private int index;
			private int count;
			private int startIndex;
			private int endIndex;
			private SmtpServerCollection smtpServerCollection = null;
			
			#region Constructors
			private SmtpServerCollectionEnumerator() 
			{

			}

			internal SmtpServerCollectionEnumerator(SmtpServerCollection smtpServerCollection) 
					: this(smtpServerCollection, 0, smtpServerCollection.size) 
			{
			
			}

			internal SmtpServerCollectionEnumerator(SmtpServerCollection smtpServerCollection, int index, int count) 
			{
				this.smtpServerCollection = smtpServerCollection;
				this.index = index; 
				this.count = count; 
				startIndex = this.index; 
				// endIndex is one past the last element: index 2 and count 3 give endIndex 5,
				// visiting 2, 3 and 4.
				endIndex = this.index + this.count;
			}
			#endregion

			#region Public Methods
			void IEnumerator.Reset() 
			{
				index = startIndex;
			}

			bool IEnumerator.MoveNext() 
			{
				// index is always advanced, so after a true result it sits one past the current
				// element, which is why Current reads index - 1.
				if (index++ >= endIndex) 
				{
					return false;
				}
				return true;
			}
			#endregion

			#region Private Properties
			object IEnumerator.Current 
			{
				get { return smtpServerCollection[index - 1]; }
			}
			#endregion
		}
		#endregion
	}
}
