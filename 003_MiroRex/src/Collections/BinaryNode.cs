/*
 * Holds one element and links to a left and a right child, and serves as the node type that
 * BinarySearchTree links together. All three fields can be set freely, so nothing here keeps a
 * tree ordered; only BinarySearchTree places nodes by comparing them.
 */
using System; 

namespace MiroRex.Collections
{
    [CLSCompliant(true)]
    public sealed class BinaryNode
    {
        private object _item;
        private BinaryNode _left;
        private BinaryNode _right;

        /// <summary>
        /// Private, so outside code must always pass an element, even if that element is null.
        /// </summary>
        private BinaryNode() {}

        public BinaryNode(object item)
        {
            _item = item;
            
        }

        public BinaryNode(object item, BinaryNode left, BinaryNode right)
        {
            _item = item;
            _left = left;
            _right = right;
        }

        public object Element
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

        public BinaryNode Left
        {
            get
            {
                return _left;
            }
            set
            {
                _left = value;
            }
        }

        public BinaryNode Right
        {
            get
            {
                return _right;
            }
            set
            {
                _right = value;
            }
        }
    }
}
