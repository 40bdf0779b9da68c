namespace ComponentSpace.Ftp
{
	/// <summary>
	/// Directory list item class: one entry of a LIST reply.
	/// </summary>
	public class DirectoryListItem
	{
		private long size;

		internal DirectoryListItem(long size)
		{
			this.size = size;
		}

		/// <summary>
		/// Gets the size in bytes; 0 for a directory.
		/// </summary>
		public long Size
		{
			get {return size;}
		}
	}
}
