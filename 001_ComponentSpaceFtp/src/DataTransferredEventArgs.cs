using System;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// Data transferred event handler.
	/// </summary>
	public delegate void DataTransferredEventHandler(object sender, DataTransferredEventArgs e);

	/// <summary>
	/// Data transferred event args class.
	/// </summary>
	public class DataTransferredEventArgs : EventArgs
	{
		private long bytesTransferred;

		internal DataTransferredEventArgs(long bytesTransferred)
		{
			this.bytesTransferred = bytesTransferred;
		}

		/// <summary>
		/// Gets the number of bytes moved so far by the current transfer.
		/// </summary>
		public long BytesTransferred
		{
			get {return bytesTransferred;}
		}
	}
}
