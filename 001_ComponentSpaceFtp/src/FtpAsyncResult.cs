using System;
using System.Runtime.ExceptionServices;
using System.Threading;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// The async result of one client operation; it keeps the failure for the End call.
	/// </summary>
	internal class FtpAsyncResult : IAsyncResult
	{
		internal FtpAsyncResult(FtpClient ftpClient, string name)
		{
			this.ftpClient = ftpClient;
			this.name = name;
		}

		/// <summary>
		/// Gets the operation name: Connect, Upload, Download, List or Abort.
		/// </summary>
		internal string Name
		{
			get {return name;}
		}

		public object AsyncState
		{
			get {return null;}
		}

		public WaitHandle AsyncWaitHandle
		{
			get {return waitHandle;}
		}

		public bool CompletedSynchronously
		{
			get {return false;}
		}

		public bool IsCompleted
		{
			get {return completed;}
		}

		internal void Complete(Exception exception)
		{
			this.exception = exception;
			completed = true;
			waitHandle.Set();
		}

		/// <summary>
		/// Waits for the operation and rethrows its failure.
		/// </summary>
		internal static void End(IAsyncResult asyncResult, FtpClient ftpClient, string name)
		{
			FtpAsyncResult ftpAsyncResult = asyncResult as FtpAsyncResult;

			if (ftpAsyncResult == null || ftpAsyncResult.ftpClient != ftpClient || ftpAsyncResult.name != name)
			{
				throw new ArgumentException("The async result was not returned by Begin" + name + " of this client.", "asyncResult");
			}

			ftpAsyncResult.waitHandle.WaitOne();

			if (ftpAsyncResult.exception != null)
			{
				ExceptionDispatchInfo.Capture(ftpAsyncResult.exception).Throw();
			}
		}

		#region Private

		private FtpClient ftpClient;
		private string name;
		private ManualResetEvent waitHandle = new ManualResetEvent(false);
		private volatile bool completed;
		private Exception exception;

		#endregion
	}
}
