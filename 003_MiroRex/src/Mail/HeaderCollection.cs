/*
 * An ordered list of Header objects kept in an ArrayList. Headers are enumerated in the order they
 * were added.
 */
using System;
using System.Collections;

namespace MiroRex.Mail
{
	/// <summary>
	/// A collection of Header objects, written in the order they were added.
	/// </summary>
	[Serializable(), CLSCompliant(true)]
	public class HeaderCollection : IEnumerable
	{
		#region Fields
		private ArrayList items = new ArrayList();
		#endregion

		#region Properties
		public Header this[int index]
		{
			get { return (Header)items[index]; }
		}
		public int Count
		{
			get { return items.Count; }
		}
		#endregion

		#region Methods
		/// <summary>
		/// Returns the zero-based position of the new header. Duplicate names are kept as separate
		/// entries.
		/// </summary>
		public int Add(Header header)
		{
			IOBase.CheckForNull(header);
			return items.Add(header);
		}
		/// <summary>
		/// Builds a Header, whose setters check name and value the same way.
		/// </summary>
		public int Add(string name, string value)
		{
			return Add(new Header(name, value));
		}
		public void Clear()
		{
			items.Clear();
		}
		public IEnumerator GetEnumerator()
		{
			return items.GetEnumerator();
		}
		#endregion
	}
}
