using System;

namespace MiroRex.Mail
{
	/// <summary>
	/// A user header written into the message as "Name: Value".
	/// </summary>
	[Serializable(), CLSCompliant(true)]
	public class Header
	{
		#region Fields
		private string name;
		private string value;
		#endregion

		#region Constructors
		/// <summary>
		/// Initializes a new instance of the Header class.
		/// </summary>
		public Header(string name, string value)
		{
			Name = name;
			Value = value;
		}
		#endregion

		#region Properties
		public string Name
		{
			get { return name; }
			set
			{
				IOBase.CheckForNull(value);
				name = value;
			}
		}
		public string Value
		{
			get { return this.value; }
			set
			{
				IOBase.CheckForNull(value);
				this.value = value;
			}
		}
		#endregion
	}
}
