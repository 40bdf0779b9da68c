/*
 * Implements IList as a singly linked list of SingleNode objects. It tracks _head, _tail and
 * _size, so appends and front operations take constant time while index-based access walks from
 * the head. Searches, removal by value, Equals and GetHashCode work on element equality and
 * element hash codes. Sort, Reverse and _Swap move elements between nodes rather than relinking
 * them. Clone makes a deep copy through binary serialization, and Synchronized returns a wrapper
 * subclass that forwards each overridden member to the wrapped list under that list's lock.
 */
using System;
using System.IO;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;

namespace MiroRex.Collections
{    
    [Serializable]
    [CLSCompliant(true)]
    public class SingleLinkedList : IList, ICloneable
    {
        /// <summary>
        /// Marked serializable because Clone serializes the whole list, nodes included.
        /// </summary>
        [Serializable]
        private sealed class SingleNode
        {
            private object _item;
            private SingleNode _next;

            internal SingleNode() {}

            internal SingleNode(object item)
            {
                _item = item;
            }

            internal SingleNode(object item, SingleNode next)
            {
                _item = item;
                _next = next;
            }

            internal object Element
            {
                get
                {
                    return _item;
                }
                set
                {
                    _item = value;
                }
            }

            internal SingleNode Next
            {
                get
                {
                    return _next;
                }
                set
                {
                    _next = value;
                }
            }
        }

        /// <summary>
        /// The first node, or null when the list is empty; every index walk starts here.
        /// </summary>
        private SingleNode _head;
        /// <summary>
        /// The last node, kept so appends need no walk; it is null exactly when _head is, and its
        /// Next stays null.
        /// </summary>
        private SingleNode _tail;
        /// <summary>
        /// Node count, checked by the index-based members before they walk; each add and remove
        /// updates it by hand.
        /// </summary>
        private int _size;

        public SingleLinkedList()
        {
            
        }

        /// <summary>
        /// Reaching index i follows i Next links from _head, so access costs O(i). The test count++
        /// &lt; index runs the body index times: for index 2 it moves twice and lands on the third
        /// node.
        /// </summary>
        public virtual object this[int index]
        {
            get
            {
                if(index >= 0 && index < _size)
                {
                    int count = 0;
                    SingleNode tempNode = _head;

                    while(count++ < index)
                    {
                        tempNode = tempNode.Next;
                    }

                    return tempNode.Element;
                }

                // Any index outside 0 to Count - 1 throws, which includes every index on an empty
                // list.
                throw new IndexOutOfRangeException();
            }
            set
            {
                if(index >= 0 && index < _size)
                {
                    // Null is refused here, yet Add and Insert accept it; the searches and
                    // comparisons treat a stored null as equal only to null.
                    if(value == null)
                    {
                        throw new ArgumentNullException();
                    }

                    int count = 0;
                    SingleNode tempNode = _head;

                    while(count++ < index)
                    {
                        tempNode = tempNode.Next;
                    }

                    tempNode.Element = value;
                }
                else
                {
                    throw new IndexOutOfRangeException();
                }
            }
        }

        /// <summary>
        /// Returns null on an empty list, which cannot be told apart from a stored null element.
        /// </summary>
        public virtual object FirstElement
        {
            get
            {
                if(_head == null)
                {
                    return null;
                }

                return _head.Element;
            }
        }

        public virtual object LastElement
        {
            get
            {
                if(_tail == null)
                {
                    return null;
                }

                return _tail.Element;
            }
        }

        public virtual int Count
        {
            get
            {
                return _size;
            }
        }

        public virtual bool IsReadOnly
        {
            get
            {
                return false;
            }
        }

        public virtual bool IsFixedSize
        {
            get
            {
                return false;
            }
        }

        public virtual bool IsSynchronized
        {
            get
            {
                return false;
            }
        }

        public virtual bool IsEmpty
        {
            get
            {
                return _size == 0;
            }
        }

        /// <summary>
        /// The list itself is the lock object, and the Synchronized wrapper locks this same object.
        /// </summary>
        public virtual object SyncRoot
        {
            get
            {
                return this;
            }
        }

        /// <summary>
        /// Equal only to a SingleLinkedList of the same Count whose elements match in order under
        /// object.Equals. Each this[i] walks from the head, so the comparison costs O(n squared).
        /// </summary>
        public override bool Equals(object lhs)
        {
            SingleLinkedList list = lhs as SingleLinkedList;

            if(list == null || list._size != _size)
            {
                return false;
            }

            for(int i = 0; i < _size; i++)
            {
                if(!object.Equals(this[i], list[i]))
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Folds the element hashes in order, with null counting as 0, so lists that Equals calls
        /// equal get the same value. For elements hashing to 1 then 2 the result is 11 * 1 + 2 =
        /// 13, while 2 then 1 gives 23.
        /// </summary>
        public override int GetHashCode()
        {
            int hashCode = 0;

            for(SingleNode cur = _head; cur != null; cur = cur.Next)
            {
                hashCode = 11 * hashCode + (cur.Element == null ? 0 : cur.Element.GetHashCode());
            }

            return hashCode;
        }

        /// <summary>
        /// Appends in constant time through _tail and returns the new element's index, which is the
        /// old Count.
        /// </summary>
        public virtual int Add(object element)
        {
            _size++;
            SingleNode newNode = new SingleNode(element);

            if(_head == null)
            {
                _head = _tail = newNode;
            }
            else
            {
                // _tail.Next is resolved on the old tail before _tail is reassigned, so the old
                // tail links to the new node and _tail then moves to it.
                _tail = _tail.Next = newNode;
            }
            
            return _size - 1;
        }

        public virtual void Insert(int index, object element)
        {
            // An index equal to Count appends, also on an empty list.
            if(index >= 0 && index <= _size)
            {
                // Handled before _size++ because AddLast counts the element itself and also sets
                // _tail.
                if(index == _size) // insert at the end
                {
                    AddLast(element);
                    return;
                }

                _size++;

                // A new head leaves _tail alone, since the list cannot be empty here.
                if(index == 0) // insert in front
                {
                    _head = new SingleNode(element, _head);
                }
                else
                {
                    // Walks to the node before index: for index 2 the loop runs once and stops on
                    // node 1, and the new node is linked after it to become index 2.
                    SingleNode tempNode = _head;
                    int count = 0;

                    while(count++ < index - 1)
                    {
                        tempNode = tempNode.Next;
                    }
                    
                    SingleNode newNode = new SingleNode(element, tempNode.Next);
                    tempNode.Next = newNode;
                }
            }
            else
            {
                throw new IndexOutOfRangeException();
            }
        }

        /// <summary>
        /// Removes only the first element equal under object.Equals and does nothing if none
        /// matches; prev trails cur so the matching node can be unlinked.
        /// </summary>
        public virtual void Remove(object element)
        {
            SingleNode cur = _head, prev = null;

            while(cur != null && !object.Equals(cur.Element, element))
            {
                prev = cur;
                cur = cur.Next;
            }

            if(cur == null)
            {
                return;
            }
            // isolate target node
            if(cur == _head)
            {
                _head = _head.Next;
            }
            else
            {
                prev.Next = cur.Next;
            }

            // When the removed node was the last, prev becomes the tail; in a one-element list
            // prev is null, so _head and _tail both end up null.
            if(cur == _tail)
            {
                _tail = prev;
            }

            _size--;
        }

        /// <summary>
        /// Unlinks by position in the same way Remove unlinks by value.
        /// </summary>
        public virtual void RemoveAt(int index)
        {
            if(index >= 0 && index < _size)
            {
                // A single node is both head and tail, so both are cleared together.
                if(_size == 1)
                {
                    _tail = _head = null;
                }
                else
                {
                    int count = 0;
                    SingleNode cur = _head, prev = null;

                    while(count++ < index)
                    {
                        prev = cur;
                        cur = cur.Next;
                    }

                    if(cur == _head)
                    {
                        _head = _head.Next;
                    }
                    else
                    {
                        prev.Next = cur.Next;
                    }

                    if(cur == _tail)
                    {
                        _tail = prev;
                    }
                }

                _size--;
            }
            else
            {
                throw new IndexOutOfRangeException();
            }
        }

        /// <summary>
        /// Replaces this list's contents with references to list's elements; the elements
        /// themselves are shared, not cloned.
        /// </summary>
        public virtual void Assign(SingleLinkedList list)
        {
            // Without this check, Clear would empty the source before it is read, and
            // self-assignment would leave an empty list.
            if(this != list)
            {
                Clear();

                for(SingleNode cur = list._head; cur != null; cur = cur.Next)
                {
                    Add(cur.Element);
                }
            }
        }

        /// <summary>
        /// Prepends in constant time; _tail only changes when the list was empty.
        /// </summary>
        public virtual void AddFirst(object element)
        {
            _size++;

            if(_head == null)
            {
                _tail = _head = new SingleNode(element);
            }
            else
            {
                _head = new SingleNode(element, _head);
            }
        }

        public virtual void AddLast(object element) // same as Add()
        {
            _size++;

            if(_head == null)
            {   
                _tail = _head = new SingleNode(element);
            }
            else
            {
                _tail = _tail.Next = new SingleNode(element);
            }
        }

        /// <summary>
        /// Does nothing on an empty list. When the last node goes, _head is already null, so
        /// copying it into _tail clears the tail too.
        /// </summary>
        public virtual void RemoveFirst()
        {
            if(_head != null)
            {
                _size--;
                _head = _head.Next;

                if(_size == 0)
                {
                    _tail = _head;
                }
            }
        }

        /// <summary>
        /// Costs O(n), because the node before the tail can only be found by walking from the head.
        /// With 3 elements, _size drops to 2, the loop runs once and stops on node 1, which becomes
        /// the tail and is cut off from the old one.
        /// </summary>
        public virtual void RemoveLast()
        {
            if(_head != null)
            {
                _size--;

                if(_size == 0)
                {
                    _tail = _head = null;
                    return;
                }

                SingleNode tempNode = _head;
                int count = 0;

                while(count++ < _size- 1)
                {
                    tempNode = tempNode.Next;
                }

                _tail = tempNode;
                _tail.Next = null;
            }
        }

        /// <summary>
        /// Walks every node in the worst case and stops at the first match.
        /// </summary>
        public virtual bool Contains(object element)
        {
            if(_head == null)
            {
                return false;
            }

            for(SingleNode tempNode = _head; tempNode != null; tempNode = tempNode.Next)
            {
                if(object.Equals(tempNode.Element, element))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// An empty list returns -1 here before any argument check.
        /// </summary>
        public virtual int IndexOf(object element)
        {
            return IndexOf(element, 0);
        }

        /// <summary>
        /// On a non-empty list, start must lie within 0 to Count - 1, or the three-argument
        /// overload throws ArgumentException.
        /// </summary>
        public virtual int IndexOf(object element, int start)
        {
            return IndexOf(element, start, _size - start);
        }

        /// <summary>
        /// Returns the absolute index of the first match among count elements from start, or -1.
        /// For a, b, c, b with start 2 and count 2, it skips two nodes, rejects c at 2 and returns
        /// 3.
        /// </summary>
        public virtual int IndexOf(object element, int start, int count)
        {
            if(_head == null)
            {
                return -1;
            }

            // A bad start or a count of zero or less throws ArgumentException, while a range that
            // runs past the end throws ArgumentOutOfRangeException.
            if(start < 0 || start >= _size || count <= 0)
            {
                throw new ArgumentException();
            }

            if(start + count > _size)
            {
                throw new ArgumentOutOfRangeException();
            }

            SingleNode tempNode = _head;
            int i = 0;

            while(i++ < start)
            {
                tempNode = tempNode.Next;
            }

            while(count-- > 0)
            {
                if(object.Equals(tempNode.Element, element))
                {
                    return start;
                }

                tempNode = tempNode.Next;
                start++;
            }

            return -1; // not found
        }

        /// <summary>
        /// Swaps elements pairwise instead of relinking nodes, walking from the head for each,
        /// which costs O(n squared) on a linked list.
        /// </summary>
        public virtual void Reverse()
        {
            // With 5 elements, the swaps are 0 with 4 and 1 with 3, and the middle element stays
            // in place.
            if(_head != null && _size > 1)
            {
                int start = 0, end = _size - 1;

                while(start < end)
                {
                    _Swap(start++, end--);
                }
            }
        }

        /// <summary>
        /// Writes the elements in order into array, starting at index. Array.SetValue throws if the
        /// array is too short or of an unsuitable type, and some elements may already have been
        /// written by then.
        /// </summary>
        public virtual void CopyTo(Array array, int index)
        {
            if(_head != null)
            {
                SingleNode tempNode = _head, nextNode;

                do
                {
                    array.SetValue(tempNode.Element, index++);
                    nextNode = tempNode.Next;
                    tempNode = nextNode;
                } 
                while(nextNode != null);
            }
        }

        /// <summary>
        /// Serializes the list into memory and reads it back, which copies the nodes and the
        /// elements with them, so every stored element must be serializable or Serialize throws.
        /// The Clone streaming context tells custom serialization code that a copy is being made.
        /// </summary>
        public virtual object Clone()
        {
            using(MemoryStream mStream = new MemoryStream())
            {
                BinaryFormatter binFormatter = 
                    new BinaryFormatter(null, new StreamingContext(StreamingContextStates.Clone));
                
                binFormatter.Serialize(mStream, this);
                // Rewinds so that Deserialize reads what Serialize just wrote.
                mStream.Seek(0, SeekOrigin.Begin);
                
                return binFormatter.Deserialize(mStream);
            }
        }

        public virtual void Sort()
        {
            Sort(Comparer.Default);
        }

        /// <summary>
        /// A null comparer throws even when there is nothing to sort.
        /// </summary>
        public virtual void Sort(IComparer comparer)
        {
            if(comparer == null)
            {
                throw new ArgumentNullException();
            }

            if(_head != null && _size > 1)
            {
                // Sorts by swapping the elements of nodes, so node links and _tail are untouched.
                _Sort(comparer, 0, _size - 1);
            }
        }

        public virtual void Clear()
        {
            _tail = _head = null;
            _size = 0;
        }

        /// <summary>
        /// The enumerator reads through the indexer, so each step walks from the head and sees the
        /// list as it stands at that moment.
        /// </summary>
        public virtual IEnumerator GetEnumerator()
        {
            return new _SingleLinkedListEnumerator(this);
        }

        /// <summary>
        /// Returns a new wrapper on each call.
        /// </summary>
        public SingleLinkedList Synchronized()
        {
            return Synchronized(this);
        }

        /// <summary>
        /// Wraps the given list, not this one; this instance plays no part in the result.
        /// </summary>
        public SingleLinkedList Synchronized(SingleLinkedList list)
        {
            return new _SyncSingleLinkedList(list);
        }

        /// <summary>
        /// Indices out of range are ignored without an exception.
        /// </summary>
        void _Swap(int lhs, int rhs)
        {
            if(_head != null && lhs >= 0 && lhs < _size && rhs >= 0 && rhs < _size)
            {
                // The nodes are reached directly, not through the indexer, whose setter refuses
                // the null items that Add accepts.
                SingleNode left = _head, right = _head;

                for(int i = 0; i < lhs; i++) left = left.Next;
                for(int i = 0; i < rhs; i++) right = right.Next;

                object temp = left.Element;
                left.Element = right.Element;
                right.Element = temp;
            }
        }

        // in-place quicksort
        void _Sort(IComparer comparer, int start, int end)
        {
            // Hoare-style partition around the value at the middle index, held as an object so
            // that swaps moving it do not change the pivot. For 3, 1, 2 the pivot is 1: 3 and 1
            // swap to give 1, 3, 2, and then the right part sorts to 1, 2, 3. Each this[...] read
            // walks from the head.
            int first = start, last = end;
            object pivot = this[(start + end) / 2];

            do
            {
                while(comparer.Compare(this[first], pivot) < 0)
                {
                    first++;
                }

                while(comparer.Compare(this[last], pivot) > 0)
                {
                    last--;
                }

                // Elements equal to the pivot are swapped as well, which keeps both scans moving
                // through runs of equal values.
                if(first <= last)
                {
                    _Swap(first++, last--);
                }
            }
            while(first < last);

            // After the loop, start to last holds values no greater than the pivot and first to
            // end holds values no less, so each part is sorted on its own.
            if(last > start)
            {
                _Sort(comparer, start, last);
            }

            if(first < end)
            {
                _Sort(comparer, first, end);
            }
        }

        sealed class _SingleLinkedListEnumerator : IEnumerator
        {
            SingleLinkedList _list;
            int _index;

            _SingleLinkedListEnumerator() {} 

            internal _SingleLinkedListEnumerator(SingleLinkedList linkedList)
            {
                _list = linkedList;
                Reset();
            }

            /// <summary>
            /// Before the first MoveNext, or after MoveNext returns false, the index lies outside
            /// the list and the indexer throws IndexOutOfRangeException.
            /// </summary>
            public object Current
            {
                get
                {
                    return _list[_index];
                }
            }

            public void Reset()
            {
                _index = -1;
            }

            /// <summary>
            /// Checks against _size on each call, so elements added during enumeration are visited
            /// and removals shorten the walk.
            /// </summary>
            public bool MoveNext()
            {
                if(++_index < _list._size)
                {
                    return true;
                }
                
                return false;
            }
        }

        /// <summary>
        /// Derives from SingleLinkedList so it can be returned as one, but its own _head, _tail and
        /// _size stay empty; each overridden member forwards to _list inside lock(_syncRoot).
        /// IsReadOnly and IsFixedSize are not overridden and return the base class's constants.
        /// </summary>
        sealed class _SyncSingleLinkedList : SingleLinkedList
        {
            SingleLinkedList _list;
            object _syncRoot;

            _SyncSingleLinkedList() {}

            internal _SyncSingleLinkedList(SingleLinkedList list)
            {
                _list = list;
                // Taken from the wrapped list's SyncRoot, so wrapping a wrapper locks the inner
                // list, and code that locks the plain list shuts out the wrapper's calls.
                _syncRoot = _list.SyncRoot;
            }

            public override object this[int index]
            {
                get
                {
                    object returnObj;
                    
                    lock(_syncRoot)
                    {
                        returnObj = _list[index];
                    }
                    
                    return returnObj;
                }
                set
                {
                    lock(_syncRoot)
                    {
                        _list[index] = value;
                    }
                }
            }

            public override object FirstElement
            {
                get
                {
                    object returnObj;
                    
                    lock(_syncRoot)
                    {
                        returnObj = _list.FirstElement;
                    }
                    
                    return returnObj;
                }
            }

            public override object LastElement
            {
                get
                {
                    object returnObj;
                    
                    lock(_syncRoot)
                    {
                        returnObj = _list.LastElement;
                    }

                    return returnObj;
                }
            }

            public override int Count
            {
                get
                {
                    int count;
                    
                    lock(_syncRoot)
                    {
                        count = _list.Count;
                    }

                    return count;
                }
            }

            public override bool IsSynchronized
            {
                get
                {
                    return true;
                }
            }

            /// <summary>
            /// The wrapped list's lock, which every call of the wrapper takes.
            /// </summary>
            public override object SyncRoot
            {
                get
                {
                    return _syncRoot;
                }
            }

            public override bool IsEmpty
            {
                get
                {
                    bool empty;

                    lock(_syncRoot)
                    {
                        empty = _list.IsEmpty;
                    }

                    return empty;
                }
            }

            /// <summary>
            /// Compares the wrapped list's contents with lhs under the lock; lhs itself is not
            /// locked.
            /// </summary>
            public override bool Equals(object lhs)
            {
                bool equals;

                lock(_syncRoot)
                {
                    equals = _list.Equals(lhs);
                }

                return equals;
            }

            public override int GetHashCode()
            {
                int hashCode;

                lock(_syncRoot)
                {
                    hashCode = _list.GetHashCode();
                }

                return hashCode;
            }

            /// <summary>
            /// The index is read inside the lock, so it belongs to the element this call added.
            /// </summary>
            public override int Add(object element)
            {
                int size;

                lock(_syncRoot)
                {
                    size = _list.Add(element);
                }

                return size;
            }

            public override void Insert(int index, object element)
            {
                lock(_syncRoot)
                {
                    _list.Insert(index, element);
                }
            }

            public override void Remove(object element)
            {
                lock(_syncRoot)
                {
                    _list.Remove(element);
                }
            }

            public override void RemoveAt(int index)
            {
                lock(_syncRoot)
                {
                    _list.RemoveAt(index);
                }
            }

            public override void Assign(SingleLinkedList list)
            {
                lock(_syncRoot)
                {
                    _list.Assign(list);
                }
            }

            public override void AddFirst(object element)
            {
                lock(_syncRoot)
                {
                    _list.AddFirst(element);
                }
            }

            public override void AddLast(object element)
            {
                lock(_syncRoot)
                {
                    _list.AddLast(element);
                }
            }

            public override void RemoveFirst()
            {
                lock(_syncRoot)
                {
                    _list.RemoveFirst();
                }
            }

            public override void RemoveLast()
            {
                lock(_syncRoot)
                {
                    _list.RemoveLast();
                }
            }

            public override bool Contains(object element)
            {
                bool contains;

                lock(_syncRoot)
                {
                    contains = _list.Contains(element);
                }

                return contains;
            }

            public override int IndexOf(object element)
            {
                int index;

                lock(_syncRoot)
                {
                    index = _list.IndexOf(element);
                }

                return index;
            }

            public override int IndexOf(object element, int start)
            {
                int index;

                lock(_syncRoot)
                {
                    index = _list.IndexOf(element, start);
                }

                return index;
            }

            public override int IndexOf(object element, int start, int count)
            {
                int index;

                lock(_syncRoot)
                {
                    index = _list.IndexOf(element, start, count);
                }

                return index;
            }

            public override void Reverse()
            {
                lock(_syncRoot)
                {
                    _list.Reverse();
                }
            }

            public override void CopyTo(System.Array array, int index)
            {
                lock(_syncRoot)
                {
                    _list.CopyTo(array, index);
                }
            }

            /// <summary>
            /// The copy comes from the wrapped list, so it carries no lock from this wrapper.
            /// </summary>
            public override object Clone()
            {
                object obj;

                lock(_syncRoot)
                {
                    obj = _list.Clone();
                }

                return obj;
            }
            public override void Sort()
            {
                lock(_syncRoot)
                {
                    _list.Sort();
                }
            }

            public override void Sort(IComparer comparer)
            {
                lock(_syncRoot)
                {
                    _list.Sort(comparer);
                }
            }

            public override void Clear()
            {
                lock(_syncRoot)
                {
                    _list.Clear();
                }
            }
    
            /// <summary>
            /// Only the creation of the enumerator is locked. MoveNext and Current later run
            /// without the lock, so a loop that must shut out other callers has to lock SyncRoot
            /// itself.
            /// </summary>
            public override IEnumerator GetEnumerator()
            {
                IEnumerator enumerator;

                lock(_syncRoot)
                {
                    enumerator = _list.GetEnumerator();
                }

                return enumerator;
            }
        }
    }
}
