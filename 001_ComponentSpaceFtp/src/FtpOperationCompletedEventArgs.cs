using System;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// FTP operation completed event handler.
	/// </summary>
	public delegate void FtpOperationCompletedEventHandler(object sender, FtpOperationCompletedEventArgs e);

	/// <summary>
	/// FTP operation completed event args class.
	/// </summary>
	public class FtpOperationCompletedEventArgs : EventArgs
	{
		private IAsyncResult asyncResult;

		internal FtpOperationCompletedEventArgs(IAsyncResult asyncResult)
		{
			this.asyncResult = asyncResult;
		}

		/// <summary>
		/// Gets the async result returned by the Begin call, to pass to the matching End call.
		/// </summary>
		public IAsyncResult AsyncResult
		{
			get {return asyncResult;}
		}
	}
}
