/*
 * Keeps BinaryNode objects in an unbalanced binary search tree ordered by an IComparer applied to
 * whole nodes. Add walks down from _root and links the node into the first empty child slot it
 * reaches, sending equal values right. Contains and Remove walk the same path, comparing the
 * argument with each stored node, so a fresh node holding an equal Element is enough to find or
 * remove a stored one. Nothing rebalances the tree, so sorted input builds a chain with linear
 * walks.
 */
using System;
using System.Collections;

namespace MiroRex.Collections
{  
    [CLSCompliant(true)]
    public class BinarySearchTree
    {
        BinaryNode _root;
        /// <summary>
        /// Called as Compare(argument, storedNode) in every walk, so a custom comparer receives
        /// BinaryNode objects, not Elements.
        /// </summary>
        IComparer _comparer;

        public BinarySearchTree()
        {
            // Without a comparer the nodes are ordered by Comparer.Default on their Elements.
            _Initialize(null, new ElementComparer());
        }

        /// <summary>
        /// The given node and any children it holds become the tree as they are; their order is not
        /// checked against the comparer.
        /// </summary>
        public BinarySearchTree(BinaryNode rootNode)
        {
            _Initialize(rootNode, new ElementComparer());
        }

        public BinarySearchTree(IComparer comparer)
        {
            _Initialize(null, comparer);
        }

        public BinarySearchTree(BinaryNode rootNode, IComparer comparer)
        {
            _Initialize(rootNode, comparer);
        }

        /// <summary>
        /// Only links and comparisons are made: the node keeps its own Left and Right, so a node
        /// that already has children brings them along. For example, adding 5, 3 and then 5 again
        /// gives root 5 with 3 on its left and the second 5 on its right.
        /// </summary>
        public virtual void Add(BinaryNode node)
        {
            if(_root == null)
            {
                _root = node;
            }
            else
            {
                BinaryNode parent = _root;

                while(parent != null)
                {
                    if(_comparer.Compare(node, parent) < 0) // add to left
                    {
                        if(parent.Left == null)
                        {
                            parent.Left = node;
                            break;
                        }
                        else
                        {
                            parent = parent.Left;
                        }
                    }
                    else if(_comparer.Compare(node, parent) > 0) // add to right
                    {
                        if(parent.Right == null)
                        {
                            parent.Right = node;
                            // Setting parent to null ends the loop, just as break does in the left
                            // branch.
                            parent = null; // break
                        }
                        else
                        {
                            parent = parent.Right;
                        }
                    }
                    else // two nodes of the same value, add to right
                    {
                        if(parent.Right == null)
                        {
                            parent.Right = node;
                            parent = null;
                        }
                        else
                        {
                            parent = parent.Right;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Removes the first node on the path that the comparer finds equal to node, as Contains
        /// finds it; a node with two children is replaced by the smallest node on its right.
        /// </summary>
        public virtual void Remove(BinaryNode node)
        {
            BinaryNode parent = null;
            BinaryNode current = _root;

            // Stops at the first node the comparer calls equal, which is the node Contains would
            // find; because duplicates are stored to the right, it is the duplicate nearest the
            // root.
            while(current != null && _comparer.Compare(node, current) != 0)
            {
                parent = current;
                current = _comparer.Compare(node, current) < 0 ? current.Left : current.Right;
            }

            if(current == null)
            {
                return; // node does not exist
            }

            BinaryNode replacement;

            if(current.Left == null)
            {
                replacement = current.Right;
            }
            else if(current.Right == null)
            {
                replacement = current.Left;
            }
            else
            {
                // With two children, the leftmost node of the right subtree takes current's place.
                // For example, removing root 50, whose right child 70 has left child 60, which has
                // right child 65, finds 60: 70 takes 65 as its left, 60 takes 70 as its right and
                // 50's old left, and 60 becomes the root.
                BinaryNode replacementParent = current;
                replacement = current.Right;

                while(replacement.Left != null)
                {
                    replacementParent = replacement;
                    replacement = replacement.Left;
                }

                // When the right child has no left child, it keeps its own right subtree and only
                // takes current's left subtree.
                if(replacementParent != current)
                {
                    replacementParent.Left = replacement.Right;
                    replacement.Right = current.Right;
                }
                replacement.Left = current.Left;
            }

            // The tree's own node, not the argument, is unlinked by pointing _root or the parent's
            // matching slot at the replacement.
            if(parent == null)
            {
                _root = replacement;
            }
            else if(parent.Left == current)
            {
                parent.Left = replacement;
            }
            else
            {
                parent.Right = replacement;
            }
        }

        public virtual void TraverseInOrder()
        {
            _TraverseInOrder(_root);
        }

        public virtual void TraversePreOrder()
        {
            _TraversePreOrder(_root);
        }

        public virtual void TraversePostOrder()
        {
            _TraversePostOrder(_root);
        }

        /// <summary>
        /// Answers whether an equal value is stored, not whether this very node object is in the
        /// tree.
        /// </summary>
        public virtual bool Contains(BinaryNode node)
        {
            if(_root == null)
            {
                return false;
            }
            else
            {
                BinaryNode current = _root;

                while(current != null)
                {
                    if(_comparer.Compare(node, current) < 0)
                    {
                        current = current.Left;
                    }
                    else if(_comparer.Compare(node, current) > 0)
                    {
                        current = current.Right;
                    }
                    else
                    {
                        return true;
                    }
                }
                return false; // node does not exist
            }
        }

        public virtual bool IsEmpty()
        {
            return _root == null;
        }

        public virtual void Clear()
        {
            _root = null;
        }

        void _Initialize(BinaryNode rootNode, IComparer comparer)
        {
            _root = rootNode;
            _comparer = comparer;
        }

        void _TraverseInOrder(BinaryNode rootNode)
        {

        }

        void _TraversePreOrder(BinaryNode rootNode)
        {

        }

        void _TraversePostOrder(BinaryNode rootNode)
        {

        }

        /// <summary>
        /// Compares two nodes by their Elements with Comparer.Default, since the nodes themselves
        /// do not implement IComparable.
        /// </summary>
        sealed class ElementComparer : IComparer
        {
            public int Compare(object x, object y)
            {
                return Comparer.Default.Compare(((BinaryNode)x).Element, ((BinaryNode)y).Element);
            }
        }
    }
}
