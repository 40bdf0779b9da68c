using System;
using System.Collections;

namespace MiroRex.Mail {
	/// <summary>
	///AttachmentCollection is a strongly-typed collection of Attachment objects
	/// </summary>
	[Serializable()]
	[CLSCompliant(true)]
	public class AttachmentCollection : ICollection, IEnumerable, ICloneable {
		/// <summary>
		/// Number of slots in use; entries at index size and beyond are not part of the collection.
		/// </summary>
		private int size;
		/// <summary>
		/// Growth step rather than a hard limit: each growth of the backing array adds this many
		/// slots.
		/// </summary>
		private int capacity;
		private Attachment[] items = null;

		#region Constructors
		/// <summary>
		/// Initializes a new instance of AttachmentCollection with an initial capacity of
		/// 10 attachments
		/// </summary>
		public AttachmentCollection() : this(10) {} //Chain constructors

		/// <summary>
		/// Initializes a new instance of AttachmentCollection with a specified capacity
		/// </summary>
		public AttachmentCollection(int capacity) {
			// A zero capacity would make the modulo test in Add divide by zero, and a negative one
			// would fail the array allocation.
			if (capacity <= 0) {
				throw new ArgumentOutOfRangeException();
			}
			this.capacity = capacity;
			this.items = new Attachment[this.capacity];
			this.size = 0;
		}

		/// <summary>
		/// Initializes a new instance of AttachmentCollection using an existing one
		/// </summary>
		public AttachmentCollection(AttachmentCollection items) : this(items.capacity) {
			foreach (Attachment attach in items) {
				Add(attach);
			}
		}
		#endregion //Constructors

		#region Public methods
		/// <summary>
		/// Gets or sets an item from the collection
		/// </summary>
		public virtual Attachment this[int index] {
			// Bounds are checked against size, not items.Length, so spare slots in the backing
			// array are never visible to callers.
			get { 
				if (index < 0 || index >= size) {
					throw new ArgumentOutOfRangeException();
				}
				return items[index];
			}

			set { 
				if (index < 0 || index >= size) {
					throw new ArgumentOutOfRangeException();
				}
				items[index] = value;
			}
		}

		/// <summary>
		/// Adds an item to the collection
		/// </summary>
		public virtual int Add(Attachment item) {
			// The array grows whenever size is a multiple of capacity or the array is full. For
			// example, with capacity 10 the array grows by 10 slots each time this holds, and the
			// existing size entries are copied across.
			if (size % capacity == 0 || size >= items.Length) {
				Attachment[] newItems = new Attachment[items.Length + capacity];
				Array.Copy(items, 0, newItems, 0, size);
				items = newItems;
			}
			items[size] = item;
			// Returns the index the item was stored at, then increments size.
			return size++;
		}

		/// <summary>
		/// Attaches a file located on disk or a network share
		/// </summary>
		/// <param name="path">A Universal Naming Convention (UNC) or 
		/// local path to the file to be attached</param>
		public virtual int Add(string path) {
			// Construction of the Attachment happens before anything is stored, so an exception
			// from it leaves the collection unchanged.
			return Add(new Attachment(path));
		}

		/// <summary>
		/// Attaches a file located on disk or a network share
		/// </summary>
		/// <param name="path">A Universal Naming Convention (UNC) or 
		/// local path to the file to be attached</param>
		/// <param name="fileName">The filename to be associated with the
		/// attachment when it is downloaded by the client's email program.  If
		/// an empty string is specified, then the filename from <i>path</i> 
		/// will be used. 
		/// </param>
		public virtual int Add(string path, string fileName) {
			return Add(new Attachment(path, fileName));
		}

		/// <summary>
		/// Attaches a file which is already resident in memory
		/// </summary>
		/// <param name="fileName">The filename to be associated with the
		/// attachment when it is downloaded by the client's email program.  If
		/// an empty string is specified, then the filename from <i>path</i> 
		/// will be used. 
		/// </param>
		/// <param name="fileData">A byte array containing the attachment file's data</param>
		public virtual int Add(string fileName, byte[] fileData) {
			return Add(new Attachment(fileName, fileData));
		}

		/// <summary>
		/// Adds a range of attachments to the collection
		/// </summary>
		public virtual void AddRange(Attachment[] items) {
			// Items are added in array order, so their indexes follow the source array. A null
			// array throws from the foreach before anything is added.
			foreach (Attachment attach in items) {
				Add(attach);
			}
		}

		/// <summary>
		/// Removes the specified item from the collection
		/// </summary>
		public virtual int Remove(Attachment item) {
			// Only the first matching occurrence within the used range is removed. The return
			// value is its former index, or -1 if no match was found.
			int index = IndexOf(item);
			if (index != -1) {
				RemoveAt(index);
				return index;
			}
			return -1;
		}

		/// <summary>
		/// Removes the item at the specifed index
		/// </summary>
		public virtual void RemoveAt(int index) {
			if (index < 0 || index >= size) {
				throw new ArgumentOutOfRangeException();
			}
			// size is decremented before the comparison. When the removed item is not the last
			// one, the tail moves one slot left over it.
			if (index < --size) { //--size will return existing size minus 1.
				Array.Copy(items, index + 1, items, index, size - index);
			}
			// After every removal the backing array is reallocated to exactly the new size. For
			// example, removing one of 3 items leaves an array of length 2, and the next Add grows
			// it again.
			Attachment[] newItems = new Attachment[size];
			Array.Copy(items, 0, newItems, 0, size);
			items = newItems;
		}
		
		/// <summary>
		/// Inserts an item into the collection
		/// </summary>
		public virtual void Insert(int index, Attachment item) {
			// Accepted indexes run from 0 to size; size places the item at the end, also on an
			// empty collection.
			if (index < 0 || index > size) {
				throw new ArgumentOutOfRangeException();
			}
			// This uses the same growth rule as Add, applied before the shift so there is room for
			// one more entry.
			if (size % capacity == 0 || size >= items.Length) {
				Attachment[] newItems = new Attachment[items.Length + capacity];
				Array.Copy(items, 0, newItems, 0, size);
				items = newItems;
			}
			if (index < size) {
				// Entries from index onward shift one slot right to open the gap. The source and
				// destination overlap, which Array.Copy handles.
				Array.Copy(items, index, items, index + 1, size - index);
			}
			items[index] = item;
			size++;
		}

		/// <summary>
		/// Insert a range of attachments into the collection
		/// </summary>
		public virtual void InsertRange(int index, Attachment[] items) {
			// Each item goes in after the previous one, so the inserted block keeps the source
			// array's order starting at index.
			foreach (Attachment attach in items) {
				Insert(index++, attach);
			}
		}

		/// <summary>
		/// Determines if the collection contains a particular item
		/// </summary>
		public virtual bool Contains(Attachment item) {
			// The search covers only the first size slots, not the spare slots of the backing array.
			return IndexOf(item) != -1;
		}

		/// <summary>
		/// Returns the zero-based index of the first occurence of the specified item
		/// within the collection
		/// </summary>
		public virtual int IndexOf(Attachment item) {
			// Searches only the used range, 0 to size - 1. Returns -1 when there is no match.
			return IndexOf(item, 0, size);
		}

		/// <summary>
		/// Returns the zero-based index of the first occurence of the specified item
		/// within the collection, starting at startIndex
		/// </summary>
		public virtual int IndexOf(Attachment item, int startIndex) {
			// The count runs from startIndex to the end of the used slots.
			return IndexOf(item, startIndex, size - startIndex);
		}

		/// <summary>
		/// Returns the zero-based index of the first occurence of the specified item
		/// within the collection, starting at startIndex for count items
		/// </summary>
		public virtual int IndexOf(Attachment item, int startIndex, int count) {
			return Array.IndexOf(items, item, startIndex, count);
		}

		/// <summary>
		/// Returns the zero-based index of the last occurence of the specified item
		/// within the collection
		/// </summary>
		public virtual int LastIndexOf(Attachment item) {
			// On an empty collection this returns early, because size - 1 would be -1 and
			// Array.LastIndexOf would reject it.
			if (size == 0) {
				return -1;
			}
			// Searches backwards from the last used slot across all size entries.
			return LastIndexOf(item, size - 1, size);
		}
	
		/// <summary>
		/// Returns the zero-based index of the last occurence of the specified item
		/// within the collection, starting at startIndex
		/// </summary>
		public virtual int LastIndexOf(Attachment item, int startIndex) {
			// Searches backwards from startIndex to index 0, which is startIndex + 1 entries.
			return LastIndexOf(item, startIndex, startIndex + 1);
		}
		
		/// <summary>
		/// Returns the zero-based index of the last occurence of the specified item
		/// within the collection, starting at startIndex for count items
		/// </summary>
		public virtual int LastIndexOf(Attachment item, int startIndex, int count) {
			return Array.LastIndexOf(items, item, startIndex, count);
		}

		/// <summary>
		/// Reverses the order of the items in the collection
		/// </summary>
		public virtual void Reverse() {
			Reverse(0, size);
		}

		/// <summary>
		/// Reverses the order of the items starting at the specified index and
		/// including count items
		/// </summary>
		public virtual void Reverse(int index, int count) {
			// The range is checked only by Array.Reverse against the backing array length, not
			// against size.
			Array.Reverse(items, index, count);
		}

		/// <summary>
		/// Sorts the items in the collection
		/// </summary>
		public virtual void Sort() {
			// Comparer.Default needs the items to implement IComparable, or the sort throws.
			Sort(Comparer.Default, 0, size);
		}
	
		/// <summary>
		/// Sorts the items in the collection using the given comparer
		/// </summary>
		public virtual void Sort(IComparer comparer) {
			Sort(comparer, 0, size);
		}
	
		/// <summary>
		/// Sorts the items in the collection, starting at the specified index, including
		/// count items, using the given comparer
		/// </summary>
		public virtual void Sort(IComparer comparer, int index, int count) {
			// index may equal size for an empty range, so sorting an empty collection does nothing.
			if (index < 0 || index > size || count < 0) {
				throw new ArgumentOutOfRangeException();
			}
			// The range must end within the used slots. For example, with size 5 and index 3,
			// count may be at most 2.
			if (size - index < count) {
				throw new ArgumentException();
			}
			Array.Sort(items, index, count, comparer);
		}

		/// <summary>
		/// Clears all the items from the collection
		/// </summary>
		public virtual void Clear() {
			// Used slots are nulled so the collection no longer holds references to removed
			// attachments. The array length is unchanged.
			Array.Clear(items, 0, size);
			size = 0;
		}
		
		/// <summary>
		/// Copies all the items from the collection to the specified array
		/// </summary>
		public virtual void CopyTo(Array array) {
			CopyTo(array, 0, 0, size);
		}

		/// <summary>
		/// Copies all the items from the collection to the specified array, 
		/// starting at arrayIndex
		/// </summary>
		public virtual void CopyTo(Array array, int arrayIndex) {
			CopyTo(array, arrayIndex, 0, size);
		}

		/// <summary>
		/// Copies count items from the collection to the specified array,
		/// starting at arrayIndex
		/// </summary>
		public virtual void CopyTo(Array array, int arrayIndex, int index, int count) {
			// Only the upper end is checked here. Negative values and room in the destination are
			// checked by Array.Copy.
			if (size - index < count) {
				throw new ArgumentException();
			}
			Array.Copy(items, index, array, arrayIndex, count);
		}

		/// <summary>
		/// Returns a shallow copy of the collection
		/// </summary>
		public virtual object Clone() {
			// The copy gets its own array of the same length, but the Attachment objects
			// themselves are shared with this collection.
			AttachmentCollection attachmentCollection = new AttachmentCollection();
			attachmentCollection.size = size;
			attachmentCollection.capacity = capacity;
			attachmentCollection.items = new Attachment[items.Length];
			Array.Copy(items, 0, attachmentCollection.items, 0, size);
			return attachmentCollection;
		}

		/// <summary>
		/// Returns the items in the collection an object array
		/// </summary>
		public virtual object[] ToArray() {
			object[] newItems = new object[size];
			Array.Copy(items, 0, newItems, 0, size);
			return newItems;
		}

		/// <summary>
		/// Returns the items of the specified type as an array
		/// </summary>
		public virtual Array ToArray(Type type) {
			// The type must be one that Attachment references can be stored as, or Array.Copy
			// throws.
			Array newItems = Array.CreateInstance(type, size);
			Array.Copy(items, 0, newItems, 0, size);
			return newItems;
		}
	
		/// <summary>
		/// Returns an enumerator for the collection
		/// </summary>
		public virtual IEnumerator GetEnumerator() {
			// The enumerator reads through the indexer on each step, so changes to the collection
			// during enumeration show up or throw.
			return new AttachmentCollectionEnumerator(this);
		}

		/// <summary>
		/// Returns an enumerator for the collection of specified range
		/// </summary>
		public virtual IEnumerator GetEnumerator(int index, int count) {
			return new AttachmentCollectionEnumerator(this, index, count);
		}

		/// <summary>
		/// Returns a synchronized (thread-safe) new AttachmentCollection
		/// </summary>
		public static AttachmentCollection Synchronized() {
			// The wrapper's own base state is a separate empty collection that it never uses. All
			// calls go to the wrapped instance.
			return new SyncAttachmentCollection(new AttachmentCollection());
		}

		/// <summary>
		/// Returns a synchronized AttachmentCollection from an existing one
		/// </summary>
		public static AttachmentCollection Synchronized(AttachmentCollection attachmentCollection) {
			return new SyncAttachmentCollection(attachmentCollection);
		}

		/// <summary>
		/// Returns a read-only AttachmentCollection from an existing one
		/// </summary>
		public static AttachmentCollection ReadOnly(AttachmentCollection attachmentCollection) {
			return new ReadOnlyAttachmentCollection(attachmentCollection);
		}

		/// <summary>
		/// Returns a fixed size AttachmentCollection from an existing one
		/// </summary>
		public static AttachmentCollection FixedSize(AttachmentCollection attachmentCollection) {
			return new FixedSizeAttachmentCollection(attachmentCollection);
		}

		/// <summary>
		/// Returns the number of items in the collection
		/// </summary>
		public virtual int Count {
			get { return size; }
		}

		/// <summary>
		/// Returns the capacity in which items are incremented whenever the 
		/// collection is full
		/// </summary>
		public virtual int Capacity {
			get { return capacity; }
		}

		/// <summary>
		/// Returns true if the collection is read-only
		/// </summary>
		public virtual bool IsReadOnly {
			get { return false; }
		}
		
		/// <summary>
		/// Returns true if the collection is fixed-size
		/// </summary>
		public virtual bool IsFixedSize {
			get { return false; }
		}
		
		/// <summary>
		/// Returns true if the collection is synchronized (or thread-safe)
		/// </summary>
		public virtual bool IsSynchronized {
			get { return false; }
		}

		/// <summary>
		/// Returns an object which can be used to synchronize access to the collection
		/// </summary>
		public virtual object SyncRoot {
			// The collection itself is the lock object, so wrappers lock on the innermost
			// collection's SyncRoot.
			get { return this; }
		}
		#endregion

		#region Synchronized attachment collection
		/// <summary>
		/// SyncAttachmentCollection
		/// </summary>
		[Serializable()]
		[CLSCompliant(true)]
		sealed class SyncAttachmentCollection : AttachmentCollection {
			private AttachmentCollection attachmentCollection = null;

			#region Private methods
			private SyncAttachmentCollection() {}

			internal SyncAttachmentCollection(AttachmentCollection attachmentCollection) {
				this.attachmentCollection = attachmentCollection;
			}
			#endregion

			#region Public methods
			public override Attachment this[int index] {
				get { 
					Attachment attach;
					
					lock (attachmentCollection.SyncRoot) {
						attach = attachmentCollection[index];
					}
					return attach;
				}

				set { 
					lock (attachmentCollection.SyncRoot) {
						attachmentCollection[index] = value;
					}
				}
			}

			public override int Add(Attachment item) {
				int index;

				lock (attachmentCollection.SyncRoot) {
					index = attachmentCollection.Add(item);
				}
				return index;
			}

			public override int Add(string path) {
				int index;

				lock (attachmentCollection.SyncRoot) {
					index = attachmentCollection.Add(path);
				}
				return index;
			}
	
			public override int Add(string path, string fileName) {
				int index;

				lock (attachmentCollection.SyncRoot) {
					index = attachmentCollection.Add(path, fileName);
				}
				return index;
			}

			public override int Add(string fileName, byte[] fileData) {
				int index;

				lock (attachmentCollection.SyncRoot) {
					index = attachmentCollection.Add(fileName, fileData);
				}
				return index;
			}
			
			public override void AddRange(Attachment[] items) {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.AddRange(items);
				}
			}
	
			public override int Remove(Attachment item) {
				int index;

				lock (attachmentCollection.SyncRoot) {
					index = attachmentCollection.Remove(item);
				}
				return index;
			}

			public override void RemoveAt(int index) {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.RemoveAt(index);
				}
			}

			public override void Insert(int index, Attachment item) {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.Insert(index, item);
				}
			}
			
			public override void InsertRange(int index, Attachment[] items) {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.InsertRange(index, items);
				}
			}
			
			public override bool Contains(Attachment item) {
				bool result;
				
				lock (attachmentCollection.SyncRoot) {
					result = attachmentCollection.Contains(item);
				}
				return result;
			}

			public override int IndexOf(Attachment item) {
				int result;
				
				lock (attachmentCollection.SyncRoot) {
					result = attachmentCollection.IndexOf(item);
				}
				return result;
			}
			
			public override int IndexOf(Attachment item, int startIndex) {
				int result;
				
				lock (attachmentCollection.SyncRoot) {
					result = attachmentCollection.IndexOf(item, startIndex);
				}
				return result;
			}
			
			public override int IndexOf(Attachment item, int startIndex, int count) {
				int result;
				
				lock (attachmentCollection.SyncRoot) {
					result = attachmentCollection.IndexOf(item, startIndex, count);
				}
				return result;
			}

			public override int LastIndexOf(Attachment item) {
				int result;
				
				lock (attachmentCollection.SyncRoot) {
					result = attachmentCollection.LastIndexOf(item);
				}
				return result;
			}
			
			public override int LastIndexOf(Attachment item, int startIndex) {
				int result;
				
				lock (attachmentCollection.SyncRoot) {
					result = attachmentCollection.LastIndexOf(item, startIndex);
				}
				return result;
			}
			
			public override int LastIndexOf(Attachment item, int startIndex, int count) {
				int result;
				
				lock (attachmentCollection.SyncRoot) {
					result = attachmentCollection.LastIndexOf(item, startIndex, count);
				}
				return result;
			}

			public override void Reverse() {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.Reverse();
				}
			}

			public override void Reverse(int index, int count) {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.Reverse(index, count);
				}
			}
	
			public override void Sort() {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.Sort();
				}
			}
			
			public override void Sort(IComparer comparer) {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.Sort(comparer);
				}
			}
			
			public override void Sort(IComparer comparer, int index, int count) {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.Sort(comparer, index, count);
				}
			}
			
			public override void Clear() {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.Clear();
				}
			}
			
			public override void CopyTo(Array array) {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.CopyTo(array);
				}
			}
			
			public override void CopyTo(Array array, int arrayIndex) {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.CopyTo(array, arrayIndex);
				}
			}

			public override void CopyTo(Array array, int arrayIndex, int index, int count) {
				lock (attachmentCollection.SyncRoot) {
					attachmentCollection.CopyTo(array, arrayIndex, index, count);
				}
			}
	
			public override object Clone() {
				object result;
	
				lock (attachmentCollection.SyncRoot) {
					result = attachmentCollection.Clone();
				}
				return result;
			}

			public override object[] ToArray() {
				object[] items;
				
				lock (attachmentCollection.SyncRoot) {
					items = attachmentCollection.ToArray();
				}
				return items;
			}
		
			public override Array ToArray(Type type) {
				Array items;	
				
				lock (attachmentCollection.SyncRoot) {
					items = attachmentCollection.ToArray(type);
				}
				return items;
			}

			/// <summary>
			/// The lock covers only creation of the enumerator. Iteration itself is not locked, so
			/// callers must lock SyncRoot around the loop.
			/// </summary>
			public override IEnumerator GetEnumerator() {
				IEnumerator enumerator;
				
				lock (attachmentCollection.SyncRoot) {
					enumerator = attachmentCollection.GetEnumerator();
				}
				return enumerator;
			}

			public override IEnumerator GetEnumerator(int index, int count) {
				IEnumerator enumerator;
				
				lock (attachmentCollection.SyncRoot) {
					enumerator = attachmentCollection.GetEnumerator(index, count);
				}
				return enumerator;
			}
	
			public override int Count { 
				get { 
					int result;
	
					lock (attachmentCollection.SyncRoot) {
						// Reads Count, not the field, so a wrapped wrapper reports the count of
						// the collection it wraps.
						result = attachmentCollection.Count;
					}
					return result;
				}
			}

			public override int Capacity {
				get { 
					int result;

					lock (attachmentCollection.SyncRoot) {
						result = attachmentCollection.Capacity;
					}
					return result;
				}
			}
	
			public override bool IsReadOnly { 
				get { 
					return attachmentCollection.IsReadOnly;
				}
			}
	
			public override bool IsFixedSize { 
				get { 
					return attachmentCollection.IsFixedSize;
				}
			}
			
			public override bool IsSynchronized { 
				get {
					return true;
				}
			}
	
			public override object SyncRoot { 
				get { 
					return attachmentCollection.SyncRoot;
				}
			}
			#endregion
		}
		#endregion
	
		#region Read-only attachment collection
		/// <summary>
		/// ReadOnlyAttachmentCollection
		/// </summary>
		[Serializable()]
		[CLSCompliant(true)]
		sealed class ReadOnlyAttachmentCollection : AttachmentCollection {
			private AttachmentCollection attachmentCollection = null;

			#region Private methods
			private ReadOnlyAttachmentCollection() {} 

			internal ReadOnlyAttachmentCollection(AttachmentCollection attachmentCollection) {
				this.attachmentCollection = attachmentCollection;
			}			
			#endregion

			#region Public methods
			public override Attachment this[int index] {
				get { 
					return attachmentCollection[index];
				}

				set { 
					throw new NotSupportedException();
				}
			}

			public override int Add(Attachment item) {
				throw new NotSupportedException();
			}
	
			public override int Add(string path) {
				throw new NotSupportedException();
			}

			public override int Add(string path, string fileName) {
				throw new NotSupportedException();
			}
	
			public override void AddRange(Attachment[] items) {
				throw new NotSupportedException();
			}

			public override int Remove(Attachment item) {
				throw new NotSupportedException();
			}
	
			public override void RemoveAt(int index) {
				throw new NotSupportedException();
			}

			public override void Insert(int index, Attachment item) {
				throw new NotSupportedException();
			}

			public override void InsertRange(int index, Attachment[] items) {
				throw new NotSupportedException();
			}
	
			public override bool Contains(Attachment item) {
				return attachmentCollection.Contains(item);
			}

			public override int IndexOf(Attachment item) {
				return attachmentCollection.IndexOf(item);
			}

			public override int IndexOf(Attachment item, int startIndex) {
				return attachmentCollection.IndexOf(item, startIndex);
			}

			public override int IndexOf(Attachment item, int startIndex, int count) {
				return attachmentCollection.IndexOf(item, startIndex, count);
			}
			
			public override int LastIndexOf(Attachment item) {
				return attachmentCollection.LastIndexOf(item);
			}
		
			public override int LastIndexOf(Attachment item, int startIndex) {
				return attachmentCollection.LastIndexOf(item, startIndex);
			}
			
			public override int LastIndexOf(Attachment item, int startIndex, int count) {
				return attachmentCollection.LastIndexOf(item, startIndex, count);
			}

			public override void Reverse() {
				throw new NotSupportedException();
			}

			public override void Reverse(int index, int count) {
				throw new NotSupportedException();
			}
	
			public override void Sort() {
				throw new NotSupportedException();
			}
			
			public override void Sort(IComparer comparer) {
				throw new NotSupportedException();
			}
			
			public override void Sort(IComparer comparer, int index, int count) {
				throw new NotSupportedException();
			}

			public override void Clear() {
				throw new NotSupportedException();
			}
		
			public override void CopyTo(Array array) {
				attachmentCollection.CopyTo(array);
			}
			
			public override void CopyTo(Array array, int arrayIndex) {
				attachmentCollection.CopyTo(array, arrayIndex);
			}

			public override void CopyTo(Array array, int arrayIndex, int index, int count) {
				attachmentCollection.CopyTo(array, arrayIndex, index, count);
			}
	
			public override object Clone() {
				// The clone wraps the same underlying collection, so it sees later changes made
				// through the original.
				ReadOnlyAttachmentCollection readOnlyAttachmentCollection = new ReadOnlyAttachmentCollection(attachmentCollection);
				return readOnlyAttachmentCollection;
			}

			public override object[] ToArray() {
				return attachmentCollection.ToArray();
			}
		
			public override Array ToArray(Type type) {
				return attachmentCollection.ToArray(type);
			}

			public override IEnumerator GetEnumerator() {
				return attachmentCollection.GetEnumerator();
			}

			public override IEnumerator GetEnumerator(int index, int count) {
				return attachmentCollection.GetEnumerator(index, count);
			}
	
			public override int Count { 
				get { 
					return attachmentCollection.Count;
				}
			}

			public override int Capacity {
				get { 
					return attachmentCollection.Capacity;
				}
			}

			public override bool IsReadOnly { 
				get { 
					return true;
				}
			}
	
			public override bool IsFixedSize { 
				get { 
					return attachmentCollection.IsFixedSize;
				}
			}
			
			public override bool IsSynchronized { 
				get { 
					return attachmentCollection.IsSynchronized;
				}
			}

			public override object SyncRoot { 
				get { 
					return attachmentCollection.SyncRoot;
				}
			}
			#endregion
		}
		#endregion

		#region Fixed size attachment collection
		/// <summary>
		/// FixedSizeAttachmentCollection
		/// </summary>
		[Serializable()]
		[CLSCompliant(true)]
		sealed class FixedSizeAttachmentCollection : AttachmentCollection {
			private AttachmentCollection attachmentCollection = null;

			#region Private methods
			private FixedSizeAttachmentCollection() {}

			internal FixedSizeAttachmentCollection(AttachmentCollection attachmentCollection) {
				this.attachmentCollection = attachmentCollection;
			}
			#endregion

			#region Public methods
			public override Attachment this[int index] {
				get { 
					return attachmentCollection[index];
				}

				set { 
					attachmentCollection[index] = value;
				}
			}

			public override int Add(Attachment item) {
				throw new NotSupportedException();
			}
			
			public override int Add(string path) {
				throw new NotSupportedException();
			}
	
			public override int Add(string path, string fileName) {
				throw new NotSupportedException();
			}

			public override void AddRange(Attachment[] items) {
				throw new NotSupportedException();
			}

			public override int Remove(Attachment item) {
				throw new NotSupportedException();
			}

			public override void RemoveAt(int index) {
				throw new NotSupportedException();
			}
		
			public override void Insert(int index, Attachment item) {
				throw new NotSupportedException();
			}

			public override void InsertRange(int index, Attachment[] items) {
				throw new NotSupportedException();
			}
		
			public override bool Contains(Attachment item) {
				return attachmentCollection.Contains(item);
			}

			public override int IndexOf(Attachment item) {
				return attachmentCollection.IndexOf(item);
			}

			public override int IndexOf(Attachment item, int startIndex) {
				return attachmentCollection.IndexOf(item, startIndex);
			}
		
			public override int IndexOf(Attachment item, int startIndex, int count) {
				return attachmentCollection.IndexOf(item, startIndex, count);
			}

			public override int LastIndexOf(Attachment item) {
				return attachmentCollection.LastIndexOf(item);
			}
	
			public override int LastIndexOf(Attachment item, int startIndex) {
				return attachmentCollection.LastIndexOf(item, startIndex);
			}
		
			public override int LastIndexOf(Attachment item, int startIndex, int count) {
				return attachmentCollection.LastIndexOf(item, startIndex, count);
			}

			public override void Reverse() {
				attachmentCollection.Reverse();
			}

			public override void Reverse(int index, int count) {
				attachmentCollection.Reverse(index, count);
			}
			
			public override void Sort() {
				attachmentCollection.Sort();
			}
			
			public override void Sort(IComparer comparer) {
				attachmentCollection.Sort(comparer);
			}
		
			public override void Sort(IComparer comparer, int index, int count) {
				attachmentCollection.Sort(comparer, index, count);
			}

			public override void Clear() {
				throw new NotSupportedException();
			}
	
			public override void CopyTo(Array array) {
				attachmentCollection.CopyTo(array);
			}
			
			public override void CopyTo(Array array, int arrayIndex) {
				attachmentCollection.CopyTo(array, arrayIndex);
			}
	
			public override void CopyTo(Array array, int arrayIndex, int index, int count) {
				attachmentCollection.CopyTo(array, arrayIndex, index, count);
			}
	
			public override object Clone() {
				FixedSizeAttachmentCollection fixedSizeAttachmentCollection = new FixedSizeAttachmentCollection(attachmentCollection);
				return fixedSizeAttachmentCollection;
			}

			public override object[] ToArray() {
				return attachmentCollection.ToArray();
			}
		
			public override Array ToArray(Type type) {
				return attachmentCollection.ToArray(type);
			}

			public override IEnumerator GetEnumerator() {
				return attachmentCollection.GetEnumerator();
			}

			public override IEnumerator GetEnumerator(int index, int count) {
				return attachmentCollection.GetEnumerator(index, count);
			}
	
			public override int Count { 
				get { 
					return attachmentCollection.Count;
				}
			}
	
			public override int Capacity {
				get { 
					return attachmentCollection.Capacity;
				}
			}
	
			public override bool IsReadOnly { 
				get { 
					return attachmentCollection.IsReadOnly;
				}
			}
	
			public override bool IsFixedSize { 
				get { 
					return true;
				}
			}
			
			public override bool IsSynchronized { 
				get { 
					return attachmentCollection.IsSynchronized;
				}
			}

			public override object SyncRoot { 
				get { 
					return attachmentCollection.SyncRoot;
				}
			}
			#endregion
		}
		#endregion

		#region Attachment collection enumerator
		/// <summary>
		/// AttachmentCollectionEnumerator
		/// </summary>
		[Serializable()]
		[CLSCompliant(true)]
		sealed class AttachmentCollectionEnumerator : IEnumerator {
			private int index;
			private int count;
			private int startIndex;
			private int endIndex;
			private AttachmentCollection attachmentCollection = null;

			#region Private methods
			private AttachmentCollectionEnumerator() {}
	
			/// <summary>
			/// The count is fixed when the enumerator is created, so items added later are not
			/// visited.
			/// </summary>
			internal AttachmentCollectionEnumerator(AttachmentCollection attachmentCollection) 
				    : this(attachmentCollection, 0, attachmentCollection.size) {}

			internal AttachmentCollectionEnumerator(AttachmentCollection attachmentCollection, int index, int count) {
				this.attachmentCollection = attachmentCollection;
				this.index = index;
				this.count = count;
				startIndex = this.index;
				// One past the last index to visit. For example, index 2 and count 3 give endIndex
				// 5, visiting 2, 3 and 4.
				endIndex = this.index + this.count;
			}
			#endregion

			#region Public methods
			void IEnumerator.Reset() {
				index = startIndex;
			}

			bool IEnumerator.MoveNext() {
				// Post-increment: index advances even on the final false result, so Current after
				// the end reads past the range and throws.
				if (index++ >= endIndex) {
					return false;
				}
				return true;
			}

			object IEnumerator.Current {
				get { 
					// index was already advanced by MoveNext, so the current item is at index - 1.
					return attachmentCollection[index - 1];
				}
			}
			#endregion	
		}
		#endregion
	}
}
