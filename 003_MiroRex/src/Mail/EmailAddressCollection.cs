using System;
using System.Collections;

namespace MiroRex.Mail
{
    /// <summary>
    /// A strong typed collection of EmailAddress objects.
    /// </summary>
    [Serializable(), CLSCompliant(true)]
    public class EmailAddressCollection : ICollection, IEnumerable, ICloneable
    {
        #region Private members

        /// <summary>
        /// Only the first size slots of items are elements of the collection. capacity is set once
        /// at construction and is used both as the initial buffer length and as the amount each
        /// growth adds, so it is not updated when the buffer grows.
        /// </summary>
        private EmailAddress[] items = null;
        private int size;
        private int capacity;

        #region Internal classes

        /// <summary>
        /// Every member of this wrapper forwards to the wrapped collection while holding that
        /// collection's SyncRoot. The buffer inherited through base() is never read, so all state
        /// lives in the wrapped instance.
        /// </summary>
        [Serializable(), CLSCompliant(true)]
        private sealed class SyncEmailAddressCollection : EmailAddressCollection
        {
            private EmailAddressCollection emailAddressCollection = null;

            private SyncEmailAddressCollection()
                : base()
            {
            }

            /// <summary>
            /// Other wrappers and other callers see the same lock because they use the same
            /// collection object's SyncRoot.
            /// </summary>
            internal SyncEmailAddressCollection(EmailAddressCollection
                emailAddressCollection)
            {
                this.emailAddressCollection = emailAddressCollection;
            }

            public override EmailAddress this[int index]
            {
                get
                {
                    EmailAddress item;

                    // The lock is taken on the wrapped collection's SyncRoot rather than on this
                    // wrapper. That way callers locking the original collection and callers using
                    // this wrapper serialize against each other.
                    lock (emailAddressCollection.SyncRoot)
                    {
                        item = emailAddressCollection[index];
                    }

                    return item;
                }
                set
                {
                    lock (emailAddressCollection.SyncRoot)
                    {
                        emailAddressCollection[index] = value;
                    }
                }
            }

            public override int Add(EmailAddress item)
            {
                int index;

                lock (emailAddressCollection.SyncRoot)
                {
                    index = emailAddressCollection.Add(item);
                }

                return index;
            }

            public override int Add(string emailAddress)
            {
                int index;

                lock (emailAddressCollection.SyncRoot)
                {
                    index = emailAddressCollection.Add(emailAddress);
                }

                return index;
            }

            public override int Add(string emailAddress, string name)
            {
                int index;

                lock (emailAddressCollection.SyncRoot)
                {
                    index = emailAddressCollection.Add(emailAddress, name);
                }

                return index;
            }

            public override void AddRange(EmailAddress[] items)
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.AddRange(items);
                }
            }

            public override int Remove(EmailAddress item)
            {
                int index;

                lock (emailAddressCollection.SyncRoot)
                {
                    index = emailAddressCollection.Remove(item);
                }

                return index;
            }

            public override void RemoveAt(int index)
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.RemoveAt(index);
                }
            }

            public override void Insert(int index, EmailAddress item)
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.Insert(index, item);
                }
            }

            public override void InsertRange(int index, EmailAddress[] items)
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.InsertRange(index, items);
                }
            }

            public override bool Contains(EmailAddress item)
            {
                bool contains;

                lock (emailAddressCollection.SyncRoot)
                {
                    contains = emailAddressCollection.Contains(item);
                }

                return contains;
            }

            public override int IndexOf(EmailAddress item)
            {
                int index;

                lock (emailAddressCollection.SyncRoot)
                {
                    index = emailAddressCollection.IndexOf(item);
                }

                return index;
            }

            public override int IndexOf(EmailAddress item, int startIndex)
            {
                int index;

                lock (emailAddressCollection.SyncRoot)
                {
                    index = emailAddressCollection.IndexOf(item, startIndex);
                }

                return index;
            }

            public override int IndexOf(EmailAddress item, int startIndex,
              int count)
            {
                int index;

                lock (emailAddressCollection.SyncRoot)
                {
                    index = emailAddressCollection.IndexOf(item, startIndex,
                      count);
                }

                return index;
            }

            public override int LastIndexOf(EmailAddress item)
            {
                int index;

                lock (emailAddressCollection.SyncRoot)
                {
                    index = emailAddressCollection.LastIndexOf(item);
                }

                return index;
            }

            public override int LastIndexOf(EmailAddress item, int startIndex)
            {
                int index;

                lock (emailAddressCollection.SyncRoot)
                {
                    index = emailAddressCollection.LastIndexOf(item, startIndex);
                }

                return index;
            }

            public override int LastIndexOf(EmailAddress item, int startIndex,
              int count)
            {
                int index;

                lock (emailAddressCollection.SyncRoot)
                {
                    index = emailAddressCollection.LastIndexOf(item, startIndex,
                      count);
                }

                return index;
            }

            public override void Reverse()
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.Reverse();
                }
            }

            public override void Reverse(int index, int count)
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.Reverse(index, count);
                }
            }

            public override void Sort()
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.Sort();
                }
            }

            public override void Sort(IComparer comparer)
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.Sort(comparer);
                }
            }

            public override void Sort(IComparer comparer, int index,
              int count)
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.Sort(comparer, index, count);
                }
            }

            public override void Clear()
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.Clear();
                }
            }

            public override void CopyTo(Array array)
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.CopyTo(array);
                }
            }

            public override void CopyTo(Array array, int arrayIndex)
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.CopyTo(array, arrayIndex);
                }
            }

            public override void CopyTo(Array array, int arrayIndex,
              int index, int count)
            {
                lock (emailAddressCollection.SyncRoot)
                {
                    emailAddressCollection.CopyTo(array,
                      arrayIndex, index, count);
                }
            }

            public override object Clone()
            {
                object collection;

                lock (emailAddressCollection.SyncRoot)
                {
                    collection = emailAddressCollection.Clone();
                }

                return collection;
            }

            public override object[] ToArray()
            {
                object[] items;

                lock (emailAddressCollection.SyncRoot)
                {
                    items = emailAddressCollection.ToArray();
                }

                return items;
            }

            public override Array ToArray(Type type)
            {
                Array items;

                lock (emailAddressCollection.SyncRoot)
                {
                    items = emailAddressCollection.ToArray(type);
                }

                return items;
            }

            /// <summary>
            /// Only the creation of the enumerator is locked. The enumerator then reads the wrapped
            /// collection through its indexer outside the lock, so a caller that needs a stable
            /// pass must hold SyncRoot for the whole loop.
            /// </summary>
            public override IEnumerator GetEnumerator()
            {
                IEnumerator enumerator;

                lock (emailAddressCollection.SyncRoot)
                {

                    enumerator = emailAddressCollection.GetEnumerator();
                }

                return enumerator;
            }

            public override IEnumerator GetEnumerator(int index, int count)
            {
                IEnumerator enumerator;

                lock (emailAddressCollection.SyncRoot)
                {
                    enumerator = emailAddressCollection.GetEnumerator(
                      index, count);
                }

                return enumerator;
            }

            public override int Count
            {
                get
                {
                    int count;

                    lock (emailAddressCollection.SyncRoot)
                    {
                        // Count, not the size field, so a wrapped read-only or fixed-size wrapper
                        // reports the count of the collection it wraps.
                        count = emailAddressCollection.Count;
                    }

                    return count;
                }
            }

            public override int Capacity
            {
                get
                {
                    int capacity;

                    lock (emailAddressCollection.SyncRoot)
                    {
                        capacity = emailAddressCollection.Capacity;
                    }

                    return capacity;
                }
            }

            /// <summary>
            /// IsReadOnly and IsFixedSize are forwarded, so a synchronized wrapper around a
            /// read-only or fixed-size wrapper still reports those traits.
            /// </summary>
            public override bool IsReadOnly
            {
                get
                {
                    return emailAddressCollection.IsReadOnly;
                }
            }

            public override bool IsFixedSize
            {
                get
                {
                    return emailAddressCollection.IsFixedSize;
                }
            }

            public override bool IsSynchronized
            {
                get
                {
                    // This is always true for this wrapper, regardless of the wrapped collection's
                    // own value.
                    return true;
                }
            }

            public override object SyncRoot
            {
                get
                {
                    return emailAddressCollection.SyncRoot;
                }
            }
        }

        /// <summary>
        /// This wrapper throws NotSupportedException from the indexer setter and from every member
        /// that adds, removes, inserts, reorders or clears. Reads are forwarded to the wrapped
        /// collection, so they see its later changes.
        /// </summary>
        [Serializable(), CLSCompliant(true)]
        private sealed class ReadOnlyEmailAddressCollection : EmailAddressCollection
        {
            private EmailAddressCollection emailAddressCollection = null;

            private ReadOnlyEmailAddressCollection()
                : base()
            {
            }

            internal ReadOnlyEmailAddressCollection(
              EmailAddressCollection emailAddressCollection)
            {
                this.emailAddressCollection = emailAddressCollection;
            }

            public override EmailAddress this[int index]
            {
                get
                {
                    return emailAddressCollection[index];
                }
                set
                {
                    throw new NotSupportedException();
                }
            }

            public override int Add(EmailAddress item)
            {
                throw new NotSupportedException();
            }

            public override int Add(string emailAddress)
            {
                throw new NotSupportedException();
            }

            public override int Add(string emailAddress, string name)
            {
                throw new NotSupportedException();
            }

            public override void AddRange(EmailAddress[] items)
            {
                throw new NotSupportedException();
            }

            public override int Remove(EmailAddress item)
            {
                throw new NotSupportedException();
            }

            public override void RemoveAt(int index)
            {
                throw new NotSupportedException();
            }

            public override void Insert(int index, EmailAddress item)
            {
                throw new NotSupportedException();
            }

            public override void InsertRange(int index, EmailAddress[] items)
            {
                throw new NotSupportedException();
            }

            public override bool Contains(EmailAddress item)
            {
                return emailAddressCollection.Contains(item);
            }

            public override int IndexOf(EmailAddress item)
            {
                return emailAddressCollection.IndexOf(item);
            }

            public override int IndexOf(EmailAddress item, int startIndex)
            {
                return emailAddressCollection.IndexOf(item, startIndex);
            }

            public override int IndexOf(EmailAddress item, int startIndex,
              int count)
            {
                return emailAddressCollection.IndexOf(item, startIndex,
                  count);
            }

            public override int LastIndexOf(EmailAddress item)
            {
                return emailAddressCollection.LastIndexOf(item);
            }

            public override int LastIndexOf(EmailAddress item, int startIndex)
            {
                return emailAddressCollection.LastIndexOf(item, startIndex);
            }

            public override int LastIndexOf(EmailAddress item, int startIndex,
              int count)
            {
                return emailAddressCollection.LastIndexOf(item,
                  startIndex, count);
            }

            public override void Reverse()
            {
                throw new NotSupportedException();
            }

            public override void Reverse(int index, int count)
            {
                throw new NotSupportedException();
            }

            public override void Sort()
            {
                throw new NotSupportedException();
            }

            public override void Sort(IComparer comparer)
            {
                throw new NotSupportedException();
            }

            public override void Sort(IComparer comparer, int index,
              int count)
            {
                throw new NotSupportedException();
            }

            public override void Clear()
            {
                throw new NotSupportedException();
            }

            public override void CopyTo(Array array)
            {
                emailAddressCollection.CopyTo(array);
            }

            public override void CopyTo(Array array, int arrayIndex)
            {
                emailAddressCollection.CopyTo(array, arrayIndex);
            }

            public override void CopyTo(Array array, int arrayIndex,
              int index, int count)
            {
                emailAddressCollection.CopyTo(array, arrayIndex, index,
                  count);
            }

            /// <summary>
            /// Clone returns another read-only view over the same wrapped collection, not a copy of
            /// its elements.
            /// </summary>
            public override object Clone()
            {
                ReadOnlyEmailAddressCollection items = new
                    ReadOnlyEmailAddressCollection(
                    emailAddressCollection);

                return items;
            }

            public override object[] ToArray()
            {
                return emailAddressCollection.ToArray();
            }

            public override Array ToArray(Type type)
            {
                return emailAddressCollection.ToArray(type);
            }

            public override IEnumerator GetEnumerator()
            {
                return emailAddressCollection.GetEnumerator();
            }

            public override IEnumerator GetEnumerator(int index,
              int count)
            {
                return emailAddressCollection.GetEnumerator(index,
                  count);
            }

            public override int Count
            {
                get
                {
                    return emailAddressCollection.Count;
                }
            }

            public override int Capacity
            {
                get
                {
                    return emailAddressCollection.Capacity;
                }
            }

            public override bool IsReadOnly
            {
                get
                {
                    // This is always true here, whatever the wrapped collection reports.
                    return true;
                }
            }

            public override bool IsFixedSize
            {
                get
                {
                    return emailAddressCollection.IsFixedSize;
                }
            }

            public override bool IsSynchronized
            {
                get
                {
                    return emailAddressCollection.IsSynchronized;
                }
            }

            public override object SyncRoot
            {
                get
                {
                    return emailAddressCollection.SyncRoot;
                }
            }
        }

        /// <summary>
        /// This wrapper keeps the element count fixed. Replacing an element through the indexer is
        /// forwarded, but every member that changes the count throws NotSupportedException.
        /// </summary>
        [Serializable(), CLSCompliant(true)]
        private sealed class FixedSizeEmailAddressCollection : EmailAddressCollection
        {
            private EmailAddressCollection emailAddressCollection = null;

            private FixedSizeEmailAddressCollection()
                : base()
            {
            }

            internal FixedSizeEmailAddressCollection(
              EmailAddressCollection emailAddressCollection)
            {
                this.emailAddressCollection = emailAddressCollection;
            }

            public override EmailAddress this[int index]
            {
                get
                {
                    return emailAddressCollection[index];
                }
                set
                {
                    // Replacement goes to the wrapped collection, so the change is visible through
                    // it and through any other wrapper over it.
                    emailAddressCollection[index] = value;
                }
            }

            public override int Add(EmailAddress item)
            {
                throw new NotSupportedException();
            }

            public override int Add(string emailAddress)
            {
                throw new NotSupportedException();
            }

            public override int Add(string emailAddress, string name)
            {
                throw new NotSupportedException();
            }

            public override void AddRange(EmailAddress[] items)
            {
                throw new NotSupportedException();
            }

            public override int Remove(EmailAddress item)
            {
                throw new NotSupportedException();
            }

            public override void RemoveAt(int index)
            {
                throw new NotSupportedException();
            }

            public override void Insert(int index, EmailAddress item)
            {
                throw new NotSupportedException();
            }

            public override void InsertRange(int index, EmailAddress[] items)
            {
                throw new NotSupportedException();
            }

            public override bool Contains(EmailAddress item)
            {
                return emailAddressCollection.Contains(item);
            }

            public override int IndexOf(EmailAddress item)
            {
                return emailAddressCollection.IndexOf(item);
            }

            public override int IndexOf(EmailAddress item, int startIndex)
            {
                return emailAddressCollection.IndexOf(item, startIndex);
            }

            public override int IndexOf(EmailAddress item, int startIndex,
              int count)
            {
                return emailAddressCollection.IndexOf(item, startIndex,
                  count);
            }

            public override int LastIndexOf(EmailAddress item)
            {
                return emailAddressCollection.LastIndexOf(item);
            }

            public override int LastIndexOf(EmailAddress item, int startIndex)
            {
                return emailAddressCollection.LastIndexOf(item, startIndex);
            }

            public override int LastIndexOf(EmailAddress item, int startIndex,
              int count)
            {
                return emailAddressCollection.LastIndexOf(item,
                  startIndex, count);
            }

            public override void Reverse()
            {
                emailAddressCollection.Reverse();
            }

            public override void Reverse(int index, int count)
            {
                emailAddressCollection.Reverse(index, count);
            }

            public override void Sort()
            {
                emailAddressCollection.Sort();
            }

            public override void Sort(IComparer comparer)
            {
                emailAddressCollection.Sort(comparer);
            }

            public override void Sort(IComparer comparer, int index,
              int count)
            {
                emailAddressCollection.Sort(comparer, index, count);
            }

            public override void Clear()
            {
                throw new NotSupportedException();
            }

            public override void CopyTo(Array array)
            {
                emailAddressCollection.CopyTo(array);
            }

            public override void CopyTo(Array array, int arrayIndex)
            {
                emailAddressCollection.CopyTo(array, arrayIndex);
            }

            public override void CopyTo(Array array, int arrayIndex,
              int index, int count)
            {
                emailAddressCollection.CopyTo(array, arrayIndex, index, count);
            }

            /// <summary>
            /// Clone returns another fixed-size view over the same wrapped collection, not a copy
            /// of its elements.
            /// </summary>
            public override object Clone()
            {
                FixedSizeEmailAddressCollection items = new
                    FixedSizeEmailAddressCollection(
                    emailAddressCollection);

                return items;
            }

            public override object[] ToArray()
            {
                return emailAddressCollection.ToArray();
            }

            public override Array ToArray(Type type)
            {
                return emailAddressCollection.ToArray(type);
            }

            public override IEnumerator GetEnumerator()
            {
                return emailAddressCollection.GetEnumerator();
            }

            public override IEnumerator GetEnumerator(int index,
              int count)
            {
                return emailAddressCollection.GetEnumerator(index, count);
            }

            public override int Count
            {
                get
                {
                    return emailAddressCollection.Count;
                }
            }

            public override int Capacity
            {
                get
                {
                    return emailAddressCollection.Capacity;
                }
            }

            public override bool IsReadOnly
            {
                get
                {
                    return emailAddressCollection.IsReadOnly;
                }
            }

            public override bool IsFixedSize
            {
                get
                {
                    return true;
                }
            }

            public override bool IsSynchronized
            {
                get
                {
                    return emailAddressCollection.IsSynchronized;
                }
            }

            public override object SyncRoot
            {
                get
                {
                    return emailAddressCollection.SyncRoot;
                }
            }
        }

        /// <summary>
        /// This enumerator walks a fixed index range of the collection. It reads each element
        /// through the collection's indexer, so every read is bounds-checked against the
        /// collection's current size, not against the size when enumeration began.
        /// </summary>
        [Serializable(), CLSCompliant(true)]
        private sealed class EmailAddressCollectionEnumerator : IEnumerator
        {
            private int index;
            private int count;
            private int startIndex;
            private int endIndex;
            private EmailAddressCollection emailAddressCollection = null;

            private EmailAddressCollectionEnumerator()
                : base()
            {
            }

            /// <summary>
            /// The range covers the elements present when the enumerator is created. Items added
            /// afterwards are not visited.
            /// </summary>
            internal EmailAddressCollectionEnumerator(
              EmailAddressCollection emailAddressCollection)
                : this(emailAddressCollection, 0, emailAddressCollection.size)
            {
            }

            internal EmailAddressCollectionEnumerator(
              EmailAddressCollection emailAddressCollection,
              int index, int count)
            {
                this.emailAddressCollection = emailAddressCollection;
                this.index = index;
                this.count = count;
                this.startIndex = this.index;
                // endIndex is exclusive. For index 2 and count 3 it is 5, so positions 2, 3 and 4
                // are visited.
                this.endIndex = this.index + this.count;
            }

            void IEnumerator.Reset()
            {
                // Reset restores the first index of the range, so the next MoveNext yields that
                // element again.
                index = startIndex;
            }

            bool IEnumerator.MoveNext()
            {
                // The post-increment leaves index one past the current element. With a range
                // starting at 2, the first MoveNext compares 2 with endIndex, moves index to 3,
                // and Current then reads element 2. After the range is exhausted, each further
                // call still increments index and returns false.
                if (index++ < endIndex)
                    return true;

                return false;
            }

            object IEnumerator.Current
            {
                get
                {
                    // Current reads index - 1 because MoveNext has already advanced index past the
                    // element it accepted.
                    return this.emailAddressCollection[index - 1];
                }
            }
        }

        #endregion

        #endregion

        /// <summary>
        /// Initializes a new instance of the EmailAddressCollection class.
        /// An initial capacity of 10 is used.
        /// </summary>
        public EmailAddressCollection()
            : this(10)
        {
        }

        /// <summary>
        /// Initializes a new instance of the EmailAddressCollection class
        /// with the specified initial capacity.        
        /// </summary>
        public EmailAddressCollection(int capacity)
        {
            // The capacity must be positive because it is also the growth step used by Add and
            // Insert. A zero step would leave a full buffer no larger after growing.
            if (capacity <= 0)
                throw new ArgumentOutOfRangeException();

            this.capacity = capacity;
            items = new EmailAddress[(uint)this.capacity];
            size = 0;
        }

        /// <summary>
        /// The copy takes the source's capacity as its growth step and then adds each element
        /// through the source's enumerator, in order. Elements are shared by reference, not
        /// duplicated.
        /// </summary>
        public EmailAddressCollection(EmailAddressCollection items)
            : this(items.capacity)
        {
            foreach (EmailAddress item in items)
                Add(item);
        }

        /// <summary>
        /// Gets or sets the item at the specified index in the collection.
        /// </summary>
        public virtual EmailAddress this[int index]
        {
            get
            {
                // Bounds are checked against size rather than the buffer length, so spare slots
                // past the last element cannot be read or written through the indexer.
                if (index < 0 || index >= size)
                    throw new ArgumentOutOfRangeException();

                return items[index];
            }
            set
            {
                if (index < 0 || index >= size)
                    throw new ArgumentOutOfRangeException();

                items[index] = value;
            }
        }

        /// <summary>
        /// Adds an object to the collection
        /// </summary>
        /// <param name="item">An object to add to the collection</param>
        /// <returns>The index at which the value has been added.</returns>
        public virtual int Add(EmailAddress item)
        {
            // When the buffer is full it grows by the constructor capacity, not by doubling. With
            // capacity 10 the buffer lengths go 10, 20, 30 as elements are added.
            if (size == this.items.Length)
            {
                EmailAddress[] items =
                    new EmailAddress[(uint)(this.items.Length + capacity)];
                Array.Copy(this.items, 0, items, 0, size);
                this.items = items;
            }

            this.items[size] = item;
            // This returns the slot just filled and then increments size. The first Add on an
            // empty collection returns 0.
            return size++;
        }

        public virtual int Add(string emailAddress)
        {
            // A malformed address makes the EmailAddress constructor throw SmtpClientException
            // before anything is added.
            return Add(new EmailAddress(emailAddress));
        }

        public virtual int Add(string emailAddress, string name)
        {
            return Add(new EmailAddress(emailAddress, name));
        }

        /// <summary>
        /// Adds the elements of an EmailAddress array to the end of 
        /// the collection.
        /// </summary>
        /// <param name="items">The EmailAddress array whose elements should 
        /// be added to the end of the collection.</param>
        public virtual void AddRange(EmailAddress[] items)
        {
            // Items are appended one at a time in array order. A null array throws before any item
            // is added, and null entries are stored as they are.
            foreach (EmailAddress item in items)
                Add(item);
        }

        /// <summary>
        /// Removes the first occurrence of an EmailAddress within the collection.
        /// </summary>
        /// <param name="item">The EmailAddress object to remove.</param>
        /// <returns>The zero-based index of the object in the collection 
        /// if the object is successfully removed; otherwise it returns -1. 
        /// This method also returns -1 if an object is not found in the collection.</returns>
        public virtual int Remove(EmailAddress item)
        {
            // The return value is the index the item occupied before removal, or -1 when the item
            // is not found.
            int index = IndexOf(item);

            if (index != -1)
            {
                RemoveAt(index);
                return index;
            }

            return -1;
        }

        /// <summary>
        /// Removes an element at the specified index of the collection.
        /// </summary>
        /// <param name="index">The zero-based index of the element to remove.</param>
        public virtual void RemoveAt(int index)
        {
            if (index < 0 || index >= size)
                throw new ArgumentOutOfRangeException();

            // size is decremented first, so it becomes both the new count and the end of the tail
            // to shift. With size 5 and index 1, size becomes 4 and the three elements at 2 to 4
            // move down to 1 to 3. Removing the last element needs no shift.
            if (index < --size)
                Array.Copy(this.items, index + 1, this.items, index, size - index);

            // After each removal the buffer is reallocated to exactly the remaining count. The
            // next Add then grows it by capacity, and when the last element is removed the buffer
            // has length zero.
            EmailAddress[] items = new EmailAddress[(uint)size];
            Array.Copy(this.items, 0, items, 0, size);
            this.items = items;
        }

        /// <summary>
        /// Inserts an element into the collection at the specified index.
        /// </summary>
        /// <param name="index">The zero-based index at which to insert the new EmailAddress</param>
        /// <param name="item">An EmailAddress to insert</param>
        public virtual void Insert(int index, EmailAddress item)
        {
            // An index equal to Count appends, so Insert also works on an empty collection.
            if (index < 0 || index > size)
                throw new ArgumentOutOfRangeException();

            if (size == this.items.Length)
            {
                EmailAddress[] items =
                    new EmailAddress[(uint)(this.items.Length + capacity)];
                Array.Copy(this.items, 0, items, 0, size);
                this.items = items;
            }

            // The elements from index to the end move up one slot to open the gap. Growth above
            // guarantees there is room for this.
            if (index < size)
                Array.Copy(this.items, index, this.items, index + 1, size - index);

            this.items[index] = item;
            size++;
        }

        /// <summary>
        /// Inserts the elements of an EmailAddress array into the collection 
        /// at the specified index.
        /// </summary>
        /// <param name="index">The index at which the new objects are to be inserted.</param>
        /// <param name="items">An array of objects to insert into the collection.</param>
        public virtual void InsertRange(int index, EmailAddress[] items)
        {
            // index is advanced after each insert so the inserted items keep their array order.
            // Inserting [a, b] at 1 places a at 1 and b at 2. Each insert is checked against the
            // size at that moment.
            foreach (EmailAddress item in items)
                Insert(index++, item);
        }

        /// <summary>
        /// Determines whether a value is in the collection.
        /// </summary>
        /// <param name="item">The EmailAddress to locate in the collection.</param>
        /// <returns>bool</returns>
        public virtual bool Contains(EmailAddress item)
        {
            // IndexOf searches only the elements, not the spare slots, and compares with Equals.
            // EmailAddress does not override Equals, so this is reference identity: a different
            // object with the same address text is not found.
            return IndexOf(item) != -1;
        }

        /// <summary>
        /// Searches for the specified EmailAddress and returns the zero-based 
        /// index of the first occurrence within the entire collection.
        /// </summary>
        /// <param name="item">The EmailAddress to locate in the collection.</param>
        /// <returns>The zero-based index of the first occurrence of the item in
        /// the entire collection, if found; otherwise, -1.</returns>
        public virtual int IndexOf(EmailAddress item)
        {
            // Like Contains, this match is by reference, because EmailAddress keeps object.Equals.
            return IndexOf(item, 0, size);
        }

        /// <summary>
        /// Searches for the specified EmailAddress and returns the zero-based
        /// index of the first occurrence within the range of elements in the 
        /// collection that starts at the specified index.
        /// </summary>
        /// <param name="item">The EmailAddress to locate in the collection.</param>
        /// <param name="startIndex">The zero-based starting index of the search.</param>
        /// <returns>The zero-based index of the first occurrence of the item 
        /// within the range of elements in the collection that starts at 
        /// startIndex and extends to the end of the collection, if found; 
        /// otherwise, -1.</returns>
        public virtual int IndexOf(EmailAddress item, int startIndex)
        {
            // Math.Max keeps the count from going negative when startIndex lies past the last
            // element. For size 3 and startIndex 5, the count is 0.
            return IndexOf(item, startIndex, Math.Max(0, size - startIndex));
        }

        /// <summary>
        /// Searches for the specified EmailAddress and returns the zero-based
        /// index of the first occurrence within the range of elements in the 
        /// collection that starts at the specified index and contains the 
        /// specified number of elements.
        /// </summary>
        /// <param name="item">The EmailAddress to locate in the collection.</param>
        /// <param name="startIndex">The zero-based starting index of the search.</param>
        /// <param name="count">The number of elements in the section to search.</param>
        /// <returns>The zero-based index of the first occurrence of the item 
        /// within the range of elements in the collection that starts at index
        /// and contains count number of elements, if found; otherwise, -1.</returns>
        public virtual int IndexOf(EmailAddress item, int startIndex, int count)
        {
            // Array.IndexOf checks that startIndex and count lie within the buffer and returns -1
            // when nothing matches.
            return Array.IndexOf(items, item, startIndex, count);
        }

        /// <summary>
        /// Searches for the specified EmailAddress and returns the zero-based
        /// index of the last occurrence within the entire collection.
        /// </summary>
        /// <param name="item">The EmailAddress to locate in the collection.</param>
        /// <returns>The zero-based index of the last occurrence of the item within 
        /// the entire collection, if found; otherwise, -1.</returns>
        public virtual int LastIndexOf(EmailAddress item)
        {
            // The early return avoids calling the search with startIndex -1 on an empty
            // collection.
            if (size == 0)
                return -1;

            // The search starts at the last element and runs backward over all size elements.
            return LastIndexOf(item, size - 1, size);
        }

        /// <summary>
        /// Searches for the specified EmailAddress and returns the zero-based
        /// index of the last occurrence within the range of elements in the 
        /// collection that starts at the specified index.
        /// </summary>
        /// <param name="item">The EmailAddress to locate in the collection.</param>
        /// <param name="startIndex">The zero-based starting index of the search.</param>
        /// <returns>The zero-based index of the last occurrence of the item 
        /// within the range of elements in the collection that extends from 
        /// the first element to startIndex, if found; otherwise, -1.</returns>
        public virtual int LastIndexOf(EmailAddress item, int startIndex)
        {
            // A count of startIndex + 1 covers every element from startIndex back to 0. For
            // startIndex 4, that is the five elements 4, 3, 2, 1, 0.
            return LastIndexOf(item, startIndex, startIndex + 1);
        }

        /// <summary>
        /// Searches for the specified EmailAddress and returns the zero-based
        /// index of the last occurrence within the range of elements in the 
        /// collection that extends from the first element to the specified index.
        /// </summary>
        /// <param name="item">The EmailAddress to locate in the collection.</param>
        /// <param name="startIndex">The zero-based starting index of the search.</param>
        /// <param name="count">The number of elements in the section to search.</param>
        /// <returns>The zero-based index of the last occurrence of the item 
        /// within the range of elements in the collection that contains count 
        /// number of elements and ends at index, if found; otherwise, -1.</returns>
        public virtual int LastIndexOf(EmailAddress item, int startIndex,
          int count)
        {
            return Array.LastIndexOf(items, item, startIndex, count);
        }

        /// <summary>
        /// Reverses the content of the entire EmailAddressCollection
        /// </summary>
        public virtual void Reverse()
        {
            Reverse(0, size);
        }

        /// <summary>
        /// Reverses the content of the range of the EmailAddressCollection.
        /// </summary>
        /// <param name="index">The zero-based index which is the start of the range to reverse</param>
        /// <param name="count">The number of elements to reverse</param>
        public virtual void Reverse(int index, int count)
        {
            // No size check is made here, so the range is limited only by Array.Reverse against
            // the buffer length.
            Array.Reverse(items, index, count);
        }

        /// <summary>
        /// Sorts the elements in the entire EmailAddressCollection.
        /// </summary>
        public virtual void Sort()
        {
            // Comparer.Default relies on IComparable. EmailAddress does not implement it, so
            // sorting two or more addresses this way makes Array.Sort throw
            // InvalidOperationException.
            Sort(Comparer.Default, 0, size);
        }

        /// <summary>
        /// Sorts the elements in the entire EmailAddressCollection using
        /// the specified IComparer object.
        /// </summary>
        /// <remarks>
        /// <para>The IComparer object must define the comparison
        /// semantics for the elements. An IComparer provides a comparison method,
        /// allowing the EmailAddressCollection and related classes to sort objects that
        /// may be ordered in more than one way, and to sort objects that do not
        /// provide their own comparison method. For example, System.String provides
        /// a default comparison method that performs a word (case-sensitive and
        /// culture-sensitive) comparison, but you can define an IComparer object
        /// that provides a method that performs an ordinal (case-insensitive and
        /// culture-insensitive) comparison or that perform comparison using different
        /// rules of capitalization, sorting order, or cultural conventions.</para>
        /// </remarks>
        /// <param name="comparer">The IComparer object to use when comparing elements.</param>
        public virtual void Sort(IComparer comparer)
        {
            Sort(comparer, 0, size);
        }

        /// <summary>
        /// Sorts the elements in the specified range in the EmailAddressCollection
        /// using the specified IComparer object.
        /// </summary>
        /// <remarks>
        /// The IComparer object must define the
        /// comparison semantics for the elements. An IComparer provides a
        /// comparison method, allowing the EmailAddressCollection and related
        /// classes to sort objects that may be ordered in more than one way,
        /// and to sort objects that do not provide their own comparison method.
        /// For example, the System.String class provides a default comparison
        /// method that performs a word (case-sensitive and culture-sensitive)
        /// comparison, but you can define an IComparer object that provides a
        /// comparison method that performs an ordinal (case-insensitive and
        /// culture-insensitive) comparison or that perform comparison using
        /// different rules of capitalization, sorting order, or cultural
        /// conventions.
        /// </remarks>
        /// <param name="comparer">The IComparer object to use when comparing elements.</param>
        /// <param name="index">The zero-based index which is the starting index of
        /// the range to sort.</param>
        /// <param name="count">The number of elements to sort.</param>
        public virtual void Sort(IComparer comparer, int index,
          int count)
        {
            // index may equal Count for an empty range, so Sort() on an empty collection does
            // nothing.
            if (index < 0 || index > size || count < 0)
                throw new ArgumentOutOfRangeException();

            // The range must end within the elements present. For size 5, index 3 with count 3
            // throws, while count 2 is accepted.
            if (size - index < count)
                throw new ArgumentException();

            Array.Sort(items, index, count, comparer);
        }

        /// <summary>
        /// Removes all items from the EmailAddressCollection.
        /// </summary>
        public virtual void Clear()
        {
            // The slots are nulled so the collection drops its references to the removed
            // addresses. The buffer length and capacity are kept.
            Array.Clear(items, 0, size);
            size = 0;
        }

        /// <summary>
        /// Copies the entire EmailAddressCollection to a one-dimensional
        /// array of collection items.
        /// </summary>
        public virtual void CopyTo(Array array)
        {
            // Both shorter overloads copy every element from position 0 into the target array.
            CopyTo(array, 0, 0, size);
        }

        /// <summary>
        /// Copies the entire EmailAddressCollection to a one-dimensional
        /// array, starting at the specified index of the target array.
        /// </summary>
        /// <param name="array">The one-dimensional Array that is the destination
        /// of the elements copied from EmailAddressCollection. The Array must 
        /// have zero-based indexing.</param>
        /// <param name="arrayIndex">The zero-based index in array at which copying begins.</param>
        public virtual void CopyTo(Array array, int arrayIndex)
        {
            CopyTo(array, arrayIndex, 0, size);
        }

        /// <summary>
        /// Copies a range of elements from the EmailAddressCollection
        /// to a one-dimensional array, starting at the specified index
        /// of the target array.
        /// </summary>
        /// <param name="array">The one-dimensional Array that is the destination
        /// of the elements copied from EmailAddressCollection. The Array must 
        /// have zero-based indexing.</param>
        /// <param name="arrayIndex">The zero-based index in array at which copying begins.</param>
        /// <param name="index">The zero-based index in the source EmailAddressCollection
        /// at which copying begins.</param>
        /// <param name="count">The number of elements to copy.</param>
        public virtual void CopyTo(Array array, int arrayIndex,
          int index, int count)
        {
            // Only the end of the source range is checked here. Negative values, target bounds and
            // element type mismatches are left to Array.Copy, which throws on them.
            if (size - index < count)
                throw new ArgumentException();

            Array.Copy(items, index, array, arrayIndex, count);
        }

        /// <summary>
        /// Creates a shallow copy of the EmailAddressCollection.
        /// </summary>
        public virtual object Clone()
        {
            // new EmailAddressCollection() allocates a default buffer of length 10, which is
            // replaced right away. The clone keeps the same buffer length, size and growth step,
            // but its elements are the same objects as the source's.
            EmailAddressCollection collection = new EmailAddressCollection();
            collection.size = size;
            collection.capacity = capacity;
            collection.items = new EmailAddress[(uint)items.Length];
            Array.Copy(items, 0, collection.items, 0, size);
            return collection;
        }

        /// <summary>
        /// Copies the elements of the EmailAddressCollection to a new
        /// array of type Object.
        /// </summary>
        /// <returns>An Object array containing copies of the elements of 
        /// the EmailAddressCollection.</returns>
        public virtual object[] ToArray()
        {
            // The result has exactly Count entries, without the spare buffer slots.
            object[] array = new object[(uint)size];
            Array.Copy(items, 0, array, 0, size);
            return array;
        }

        /// <summary>
        /// Copies the elements of the EmailAddressCollection to a new
        /// array of a specified Type.
        /// </summary>
        /// <param name="type">The Type of the array to return.</param>
        /// <returns>An array of the specified Type containing copies of 
        /// the elements of the EmailAddressCollection.</returns>
        public virtual Array ToArray(Type type)
        {
            // type must be a type an EmailAddress can be stored as, such as EmailAddress or
            // object. Otherwise Array.Copy throws.
            Array array = Array.CreateInstance(type, size);
            Array.Copy(items, 0, array, 0, size);
            return array;
        }

        /// <summary>
        /// Returns an enumerator for the entire EmailAddressCollection.
        /// </summary>
        /// <returns>An IEnumerator for the entire EmailAddressCollection.</returns>
        public virtual IEnumerator GetEnumerator()
        {
            return new EmailAddressCollectionEnumerator(this);
        }

        /// <summary>
        /// Returns an enumerator for a range of elements in the EmailAddressCollection.
        /// </summary>
        /// <param name="index">The zero-based starting index of the EmailAddressCollection
        /// section that the enumerator should refer to.</param>
        /// <param name="count">The number of elements in the EmailAddressCollection
        /// section that the enumerator should refer to.</param>
        public virtual IEnumerator GetEnumerator(int index, int count)
        {
            return new EmailAddressCollectionEnumerator(this, index, count);
        }

        /// <summary>
        /// Returns EmailAddressCollection wrapper that is synchronized
        /// (thread-safe).
        /// </summary>
        /// <remarks>
        /// To guarantee the synchronization
        /// of the EmailAddressCollection, all references to the
        /// original EmailAddressCollection going forward should be
        /// replaced with the reference to the synchronized wrapper.
        /// </remarks>
        /// <returns>A thread safe EmailAddressCollection.</returns>
        public static EmailAddressCollection Synchronized()
        {
            // This wraps a new, empty collection with the default capacity of 10. The caller only
            // reaches that collection through the wrapper.
            return new SyncEmailAddressCollection(new
                EmailAddressCollection());
        }

        /// <summary>
        /// Returns EmailAddressCollection wrapper that is synchronized
        /// (thread safe).
        /// </summary>
        /// <param name="emailAddressCollection">The EmailAddressCollection to synchronize.</param>
        /// <returns>A thread safe EmailAddressCollection.</returns>
        /// <remarks>
        /// <para>To guarantee the synchronization
        /// of the EmailAddressCollection, all references to the
        /// original EmailAddressCollection going forward should be
        /// replaced with the reference to the synchronized wrapper.</para>
        /// </remarks>
        public static EmailAddressCollection Synchronized(EmailAddressCollection
            emailAddressCollection)
        {
            // The original collection stays usable directly. Writes made through it bypass the
            // wrapper's lock unless the caller locks its SyncRoot.
            return new SyncEmailAddressCollection(emailAddressCollection);
        }

        /// <summary>
        /// Returns a read-only EmailAddressCollection wrapper which doesn't
        /// allow making any changes to the original collection.
        /// </summary>
        /// <param name="emailAddressCollection">The EmailAddressCollection to wrap.</param>
        /// <returns>A read-only EmailAddressCollection.</returns>
        public static EmailAddressCollection ReadOnly(EmailAddressCollection
            emailAddressCollection)
        {
            // The view reflects later changes made through the original collection.
            return new ReadOnlyEmailAddressCollection(emailAddressCollection);
        }

        /// <summary>
        /// Returns a fixed size EmailAddressCollection.
        /// </summary>
        /// <param name="emailAddressCollection">The EmailAddressCollection to wrap.</param>
        /// <returns>A fixed size EmailAddressCollection.</returns>
        /// <remarks>
        /// A fixed-size collection allows modification of
        /// the existing elements of the collection, but prevents
        /// addition or removal of elements.
        /// </remarks>
        public static EmailAddressCollection FixedSize(EmailAddressCollection
            emailAddressCollection)
        {
            // The original collection can still grow or shrink, and the view's Count follows it.
            return new FixedSizeEmailAddressCollection(emailAddressCollection);
        }

        /// <summary>
        /// Gets the number of elements actually contained in the EmailAddressCollection.
        /// </summary>
        public virtual int Count
        {
            get
            {
                return size;
            }
        }

        /// <summary>
        /// Gets the total number of elements the internal data structure
        /// can hold without resizing.
        /// </summary>
        public virtual int Capacity
        {
            get
            {
                // This returns the value given at construction, which is also the growth step.
                // After growth the buffer can hold more elements than this value.
                return capacity;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the EmailAddressCollection is read-only.
        /// </summary>
        public virtual bool IsReadOnly
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the size of EmailAddressCollection is fixed.
        /// </summary>
        public virtual bool IsFixedSize
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Gets a value indicating whether access to the EmailAddressCollection 
        /// is synchronized (thread-safe).
        /// </summary>
        public virtual bool IsSynchronized
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Gets an object that can be used to synchronize access to the EmailAddressCollection.
        /// </summary>
        public virtual object SyncRoot
        {
            get
            {
                // The collection is its own lock object. Because every wrapper forwards SyncRoot,
                // all wrappers stacked on one collection share this single lock.
                return this;
            }
        }
    }
}
