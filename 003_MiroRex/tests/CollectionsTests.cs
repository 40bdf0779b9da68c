/*
 * Tests the typed collections (email addresses, attachments, SMTP servers), the binary search tree
 * and the singly linked list through their public operations, checking the contents after each
 * step. Two small IComparer classes cast their object arguments to the element types, so Sort and
 * the tree can order them. A helper cuts an address collection down to the first letter of each
 * address, so an order can be compared as a short string array. Each test builds its own instances
 * and nothing is shared between tests.
 */
using System;
using System.Collections;
using System.Linq;
using System.Threading;
using MiroRex.Collections;
using MiroRex.Mail;
using Xunit;

namespace MiroRex.Tests
{
    public class CollectionsTests
    {
        /// <summary>
        /// Orders EmailAddress objects by ordinal comparison of their Address text; passing any
        /// other type fails with InvalidCastException from the cast.
        /// </summary>
        sealed class ByAddress : IComparer
        {
            public int Compare(object x, object y)
            {
                return string.CompareOrdinal(((EmailAddress)x).Address, ((EmailAddress)y).Address);
            }
        }

        /// <summary>
        /// Unboxes each node's Element as int, so it only suits trees whose nodes hold boxed ints;
        /// for example, 20 against 30 gives a negative result and 20 goes left.
        /// </summary>
        sealed class ByElement : IComparer
        {
            public int Compare(object x, object y)
            {
                return ((int)((BinaryNode)x).Element).CompareTo((int)((BinaryNode)y).Element);
            }
        }

        static string[] Addresses(EmailAddressCollection list)
        {
            return list.Cast<EmailAddress>().Select(a => a.Address.Substring(0, 1)).ToArray();
        }

        [Fact]
        public void TypedCollections_GrowSortReverseInsertRemoveCopyAndWrap()
        {
            // Built with 1 and then given three addresses, so the list must hold more than that
            // argument.
            EmailAddressCollection list = new EmailAddressCollection(1);
            // This Add overload takes the address text and builds the EmailAddress itself.
            list.Add("c@example.com");
            list.Add("a@example.com");
            list.Add("b@example.com");
            list.Sort(new ByAddress());
            Assert.Equal(new[] { "a", "b", "c" }, Addresses(list));
            // Reversing the sorted a, b, c gives c, b, a.
            list.Reverse();
            Assert.Equal(new[] { "c", "b", "a" }, Addresses(list));
            // After the reverse, "b" is at index 1; removing it and inserting it at 0 turns c, b,
            // a into b, c, a.
            EmailAddress b = list[1];
            Assert.Equal(1, list.IndexOf(b));
            list.Remove(b);
            list.Insert(0, b);
            Assert.Equal(new[] { "b", "c", "a" }, Addresses(list));

            // The copy is changed, yet the original still counts 3, so Clone must not share the
            // element storage.
            EmailAddressCollection copy = (EmailAddressCollection)list.Clone();
            copy.RemoveAt(0);
            Assert.Equal(3, list.Count);
            // ReadOnly and FixedSize wrappers both refuse Add with NotSupportedException, while
            // the Synchronized wrapper passes Add through, so "d" shows up in the original list.
            Assert.Throws<NotSupportedException>(() => EmailAddressCollection.ReadOnly(list).Add("d@example.com"));
            Assert.Throws<NotSupportedException>(() => EmailAddressCollection.FixedSize(list).Add("d@example.com"));
            EmailAddressCollection.Synchronized(list).Add("d@example.com");
            // ToArray with an element type returns an Array, which is cast to the typed array
            // before projecting.
            Assert.Equal(new[] { "b", "c", "a", "d" }, ((EmailAddress[])list.ToArray(typeof(EmailAddress))).Select(a => a.Address.Substring(0, 1)));

            // An empty collection sorts and takes an Insert at Count; wrappers over wrappers count
            // the elements; a read-only view does not reorder.
            EmailAddressCollection none = new EmailAddressCollection();
            // Sort on an empty collection must not throw; each Insert then goes at an index equal
            // to Count (0, then 1), which appends. list[1] is "c" here.
            none.Sort(new ByAddress());
            none.Insert(0, b);
            none.Insert(1, list[1]);
            Assert.Equal(new[] { "b", "c" }, Addresses(none));
            Assert.Equal(2, EmailAddressCollection.Synchronized(EmailAddressCollection.ReadOnly(none)).Count);
            Assert.Equal(2, EmailAddressCollection.ReadOnly(EmailAddressCollection.FixedSize(none)).Count);
            // Reverse on a read-only view throws, and the order of the underlying list is checked
            // afterwards to be b, c.
            Assert.Throws<NotSupportedException>(() => EmailAddressCollection.ReadOnly(none).Reverse());
            Assert.Equal(new[] { "b", "c" }, Addresses(none));

            AttachmentCollection attachments = new AttachmentCollection();
            // The comparer-less Sort is also called on an empty collection.
            attachments.Sort();
            attachments.Insert(0, new Attachment("one.bin", new byte[] { 1 }));
            Attachment two = new Attachment("two.bin", new byte[] { 2 });
            attachments.Insert(0, two);
            Assert.Equal(new[] { "two.bin", "one.bin" }, attachments.Cast<Attachment>().Select(a => a.FileName));
            Assert.Equal(2, AttachmentCollection.Synchronized(AttachmentCollection.FixedSize(attachments)).Count);
            Assert.Throws<NotSupportedException>(() => AttachmentCollection.ReadOnly(attachments).Reverse());
            // Index 2 equals Count, so a second reference to two is appended: two, one, two.
            // Remove takes the first match, leaving one, two, so searching from index 1 finds two
            // at 1; the second Remove takes the last copy.
            attachments.Insert(2, two);
            attachments.Remove(two);
            Assert.Equal(1, attachments.IndexOf(two, 1));
            attachments.Remove(two);
            Assert.False(attachments.Contains(two));

            // Add takes host and port; Insert at 0 puts second first; InsertRange at 2, which
            // equals Count, appends third.
            SmtpServerCollection servers = new SmtpServerCollection();
            servers.Sort();
            servers.Add("first.example", 25);
            SmtpServer second = new SmtpServer("second.example", 2525);
            servers.Insert(0, second);
            servers.InsertRange(2, new[] { new SmtpServer("third.example", 25) });
            Assert.Equal(0, servers.IndexOf(second));
            Assert.Equal(new[] { "second.example", "first.example", "third.example" }, servers.ToArray().Cast<SmtpServer>().Select(s => s.HostName));
        }

        [Fact]
        public void BinarySearchTree_AddContainsRemove_KeepsOrder()
        {
            BinarySearchTree tree = new BinarySearchTree(new ByElement());
            Assert.True(tree.IsEmpty());
            // Inserted in this order, the tree has 50 at the root, 30 (children 20, 40) on the
            // left, and 70 on the right with 60 (right child 65) and 80 (left child 75).
            int[] values = { 50, 30, 70, 20, 40, 60, 80, 65, 75 };
            foreach (int value in values)
                tree.Add(new BinaryNode(value));
            Assert.True(values.All(v => tree.Contains(new BinaryNode(v))));
            Assert.False(tree.Contains(new BinaryNode(55)));

            // A leaf, a node with one child, the root with two children, an inner node with two
            // children, and a value that is not there.
            int[] removed = { 20, 60, 50, 70, 99 };
            // Each removal must make that value absent while every value never removed stays
            // findable. By the time 70 is removed, its children are 65 and 80.
            foreach (int value in removed)
            {
                tree.Remove(new BinaryNode(value));
                Assert.False(tree.Contains(new BinaryNode(value)));
                Assert.True(values.Except(removed).All(v => tree.Contains(new BinaryNode(v))));
            }

            // Removing the four survivors (30, 40, 65, 75, 80 minus none removed twice) empties
            // the tree.
            foreach (int value in values.Except(removed))
                tree.Remove(new BinaryNode(value));
            Assert.True(tree.IsEmpty());

            // Without a comparer the elements are compared.
            BinarySearchTree plain = new BinarySearchTree();
            plain.Add(new BinaryNode(2));
            plain.Add(new BinaryNode(1));
            Assert.True(plain.Contains(new BinaryNode(1)));
        }

        [Fact]
        public void SingleLinkedList_AddsRemovesFindsSortsAndCopies()
        {
            // Add(3), AddFirst(1), AddLast(4) give 1, 3, 4; Insert(1, 2) puts 2 before 3, giving
            // 1, 2, 3, 4.
            SingleLinkedList list = new SingleLinkedList();
            list.Add(3);
            list.AddFirst(1);
            list.AddLast(4);
            list.Insert(1, 2);
            Assert.Equal(new object[] { 1, 2, 3, 4 }, list.Cast<object>());
            // The search starts at index 1 and finds 3 at index 2; a missing value gives -1.
            Assert.Equal(2, list.IndexOf(3, 1));
            Assert.Equal(-1, list.IndexOf(9));
            list.Reverse();
            Assert.Equal(new object[] { 4, 3, 2, 1 }, list.Cast<object>());
            list.Sort();
            Assert.Equal(new object[] { 1, 2, 3, 4 }, list.Cast<object>());

            // RemoveFirst gives 2, 3, 4; RemoveLast gives 2, 3; Remove(2) gives 3; Add(5) gives 3,
            // 5.
            list.RemoveFirst();
            list.RemoveLast();
            list.Remove(2);
            list.Add(5);
            Assert.Equal(new object[] { 3, 5 }, list.Cast<object>());
            Assert.Equal(5, list.LastElement);

            // 6 goes only into the copy and 7 only into the list through its wrapper, so the
            // expected 3, 5, 6 and 3, 5, 7 show that Clone shares no nodes with the list and that
            // Assign copies the current contents.
            SingleLinkedList copy = (SingleLinkedList)list.Clone();
            copy.Add(6);
            list.Synchronized().Add(7);
            SingleLinkedList assigned = new SingleLinkedList();
            assigned.Assign(list);
            Assert.Equal(new object[] { 3, 5, 7 }, assigned.Cast<object>());
            Assert.Equal(new object[] { 3, 5, 6 }, copy.Cast<object>());

            // Holding the wrapper's SyncRoot keeps other threads out of the wrapper.
            SingleLinkedList sync = list.Synchronized();
            // The thread is started while the lock is held, so its Add cannot get in first. The
            // 300 ms Join must fail because the thread is blocked; once the lock is released it
            // must finish within 10 seconds.
            Thread add = new Thread(() => sync.Add(8));
            lock (sync.SyncRoot)
            {
                add.Start();
                Assert.False(add.Join(300));
            }
            Assert.True(add.Join(10000));

            // A null item added with Add is found, compared and sorted; Insert at Count appends.
            SingleLinkedList withNull = new SingleLinkedList();
            // 2 then null gives 2, null; index 2 equals Count, so 1 is appended, giving 2, null,
            // 1. IndexOf finds null at 1, Sort puts null before the numbers, and Equals compares a
            // clone by contents.
            withNull.Add(2);
            withNull.Add(null);
            withNull.Insert(2, 1);
            Assert.Equal(1, withNull.IndexOf(null));
            withNull.Sort();
            Assert.Equal(new object[] { null, 1, 2 }, withNull.Cast<object>());
            Assert.True(withNull.Equals(withNull.Clone()));
        }
    }
}
