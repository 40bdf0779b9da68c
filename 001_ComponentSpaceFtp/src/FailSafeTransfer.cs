using System;
using System.ComponentModel;
using System.Threading;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// File transfer with automatic retry and recovery.
	/// </summary>
	public class FailSafeTransfer
	{
		public event FtpOperationCompletedEventHandler UploadCompleted;
		public event FtpOperationCompletedEventHandler DownloadCompleted;
		public event DataTransferredEventHandler      DataTransferred;
		public event FailSafeTransferEventHandler     TransferError;

		private string serverAddress;
		private int port;
		private string userName;
		private string password;

		private ISynchronizeInvoke synchronizingObject;
		private DataConnectionType dataConnectionType;
		private TransferMode transferMode;
		private int retryCount;
		private TimeSpan retryInterval;
		private ManualResetEvent abortEvent;
		private FtpClient runningClient;

		/// <summary>
		/// Constructs a fail safe transfer object for the given server and account.
		/// </summary>
		public FailSafeTransfer(string serverAddress, int port, string userName, string password)
		{
			this.serverAddress = serverAddress;
			this.port = port;
			this.userName = userName;
			this.password = password;
			abortEvent = new ManualResetEvent(false);
		}

		/// <summary>
		/// Gets or sets the object used to marshal the event handler calls.
		/// </summary>
		public ISynchronizeInvoke SynchronizingObject
		{
			get {return synchronizingObject;}
			set {synchronizingObject = value;}
		}

		/// <summary>
		/// Gets or sets the data connection type.
		/// </summary>
		public DataConnectionType DataConnectionType
		{
			get {return dataConnectionType;}
			set {dataConnectionType = value;}
		}

		/// <summary>
		/// Gets or sets the data transfer mode.
		/// </summary>
		public TransferMode TransferMode
		{
			get {return transferMode;}
			set {transferMode = value;}
		}

		/// <summary>
		/// Gets or sets the retry count.
		/// </summary>
		public int RetryCount
		{
			get {return retryCount;}
			set {retryCount = value;}
		}

		/// <summary>
		/// Gets or sets the retry interval.
		/// </summary>
		public TimeSpan RetryInterval
		{
			get {return retryInterval;}
			set {retryInterval = value;}
		}

		/// <summary>
		/// Uploads a file with automatic retry and recovery.
		/// The source is the local file to upload.
		/// The destination is the path name of the remote file.
		/// </summary>
		public void Upload(string sourcePathName, string destinationPathName)
		{
			int retryNumber = 0;
			// Clears any earlier Abort so a new call starts fresh; an Abort made before this line
			// is discarded.
			abortEvent.Reset();

			do
			{
				retryNumber++;
				Ftp.Trace("Attempt number " + retryNumber + " to upload " + sourcePathName + " to " + destinationPathName + ".");

				// Declared outside the try so the error event reports the offset reached even when
				// the failure comes after it is set; stays 0 if connecting fails.
				long restartMarker = 0;

				try
				{
					// A new client for each attempt, so a failed connection is disposed and never
					// reused on retry.
					using (FtpClient ftpClient = new FtpClient())
					{
						// Progress from the inner data connection is forwarded to this object's
						// DataTransferred without marshalling, so handlers run on the transfer
						// thread.
						ftpClient.FtpDataConnection.DataTransferred += new DataTransferredEventHandler(OnDataTransferred);

						ftpClient.SynchronizingObject = synchronizingObject;
						ftpClient.DataConnectionType = dataConnectionType;
						ftpClient.RemoteFile.TransferMode = transferMode;
						runningClient = ftpClient;

						// Connect to the server.
						ftpClient.Connect(serverAddress, port, userName, password);

						// See if we can restart the upload.
						restartMarker = GetUploadRestartMarker(ftpClient, destinationPathName);
						Ftp.Trace("Restarting upload from offset " + restartMarker + ".");
						ftpClient.RemoteFile.RestartUpload(sourcePathName, destinationPathName, restartMarker);

						Ftp.Trace("Successfully uploaded " + sourcePathName + " to " + destinationPathName + ".");
						// Returning inside the using disposes the client and skips the retry loop
						// and the exceptions below.
						return;
					}
				}
				catch (Exception exception)				
				{
					Ftp.Trace("Upload attempt failed - " + exception.ToString());
					// Every exception is caught so the loop can retry; the caller sees it only
					// through TransferError.
					OnTransferError(retryNumber, restartMarker, exception);
				}

                // Check if we've exceeded the retry count.
                if (retryCount > 0 && retryNumber >= retryCount)
                {
                    break;
                }

                Ftp.Trace("Waiting " + retryInterval.ToString() + " before retrying.");
			}
			while (!abortEvent.WaitOne(retryInterval, false));

			// A zero timeout only tests the event, telling an abort apart from reaching the retry
			// limit.
			if (abortEvent.WaitOne(0, false))
			{
				string abortMessage = "Upload has been aborted.";
				Ftp.Trace(abortMessage);
				throw new FtpException(abortMessage);
			}
			else
			{
				string errorMessage = "Upload has failed and retry limit has been reached.";
				Ftp.Trace(errorMessage);
				throw new FtpException(errorMessage);
			}
		}
		
		/// <summary>
		/// Downloads a file with automatic retry and recovery.
		/// The source is the path name of the remote file.
		/// The destination is the local file to download.
		/// </summary>
		public void Download(string sourcePathName, string destinationPathName)
		{
			int retryNumber = 0;
			abortEvent.Reset();

			do
			{
				retryNumber++;
				Ftp.Trace("Attempt number " + retryNumber + " to download " + sourcePathName + " to " + destinationPathName + ".");

				long restartMarker = 0;

				try
				{
					using (FtpClient ftpClient = new FtpClient())
					{
						ftpClient.FtpDataConnection.DataTransferred += new DataTransferredEventHandler(OnDataTransferred);

						ftpClient.SynchronizingObject = synchronizingObject;
						ftpClient.DataConnectionType = dataConnectionType;
						ftpClient.RemoteFile.TransferMode = transferMode;
						runningClient = ftpClient;

						// Connect to the server.
						ftpClient.Connect(serverAddress, port, userName, password);

						// See if we can restart the download.
						restartMarker = GetDownloadRestartMarker(destinationPathName);
						Ftp.Trace("Restarting download from offset " + restartMarker + ".");
						ftpClient.RemoteFile.RestartDownload(sourcePathName, destinationPathName, restartMarker);

						Ftp.Trace("Successfully downloaded " + sourcePathName + " to " + destinationPathName + ".");
						return;
					}
				}
				catch (Exception exception)				
				{
					Ftp.Trace("Download attempt failed - " + exception.ToString());
					OnTransferError(retryNumber, restartMarker, exception);
				}

				// Unlike Upload, this trace is written before the retry limit check, so it also
				// appears on the final failed attempt.
				Ftp.Trace("Waiting " + retryInterval.ToString() + " before retrying.");

				// Check if we've exceeded the retry count.
				if (retryCount > 0 && retryNumber >= retryCount)
				{
					break;
				}
			}
			while (!abortEvent.WaitOne(retryInterval, false));

			if (abortEvent.WaitOne(0, false))
			{
				string abortMessage = "Download has been aborted.";
				Ftp.Trace(abortMessage);
				throw new FtpException(abortMessage);
			}
			else
			{
				string errorMessage = "Download has failed and retry limit has been reached.";
				Ftp.Trace(errorMessage);
				throw new FtpException(errorMessage);
			}
		}

		/// <summary>
		/// Aborts a transfer.
		/// </summary>
		public void Abort()
		{
			Ftp.Trace("Aborting transfer.");

			// Stays set until the next Upload or Download resets it, so it also stops a transfer
			// that is waiting between attempts; a running attempt is aborted through its client.
			abortEvent.Set();

			FtpClient ftpClient = runningClient;

			if (ftpClient != null)
			{
				try
				{
					ftpClient.BeginAbort();
				}
				catch (FtpException)
				{
					// The attempt has no operation and no connection to abort.
				}
			}
		}

		/// <summary>
		/// Begins an asynchronous upload.
		/// </summary>
		/// <params name="sourcePathName">The local path name.</params>
		/// <params name="destinationPathName">The remote path name.</params>
		/// <returns>An async result.</returns>
		public IAsyncResult BeginUpload(string sourcePathName, string destinationPathName)
		{
			// A null state object; completion is still reported through UploadCompleted.
			return BeginUpload(sourcePathName, destinationPathName, null);
		}

		/// <summary>
		/// Begins an asynchronous upload.
		/// </summary>
		/// <params name="sourcePathName">The local path name.</params>
		/// <params name="destinationPathName">The remote path name.</params>
		/// <params name="stateObject">The user state.</params>
		/// <returns>An async result.</returns>
		public IAsyncResult BeginUpload(string sourcePathName, string destinationPathName, object stateObject)
		{
			// Create the callback delegate.
			AsyncCallback asyncCallback = new AsyncCallback(UploadAsyncCallback);

			// Invoke the command asynchronously.
			return BeginUpload(sourcePathName, destinationPathName, stateObject, asyncCallback);
		}

		/// <summary>
		/// Begins an asynchronous upload.
		/// </summary>
		/// <params name="sourcePathName">The local path name.</params>
		/// <params name="destinationPathName">The remote path name.</params>
		/// <params name="stateObject">The user state.</params>
		/// <params name="asyncCallback">The callback delegate.</params>
		/// <returns>An async result.</returns>
		public IAsyncResult BeginUpload(string sourcePathName, string destinationPathName, object stateObject, AsyncCallback asyncCallback)
		{
			// Create the upload delegate.
			UploadCallback uploadCallback = new UploadCallback(Upload);

			// Invoke the command asynchronously.
			return uploadCallback.BeginInvoke(sourcePathName, destinationPathName, asyncCallback, stateObject);
		}

		/// <summary>
		/// Ends an asynchronous upload.
		/// </summary>
		/// <params name="asyncResult">The async result.</params>
		public void EndUpload(IAsyncResult asyncResult)
		{
			// Get the uploadCallback delegate.
			UploadCallback uploadCallback = (UploadCallback)((System.Runtime.Remoting.Messaging.AsyncResult)asyncResult).AsyncDelegate;

			// End the asynchronous command.
			uploadCallback.EndInvoke(asyncResult);
		}

		/// <summary>
		/// Begins an asynchronous download.
		/// </summary>
		/// <params name="sourcePathName">The local path name.</params>
		/// <params name="destinationPathName">The remote path name.</params>
		/// <returns>An async result.</returns>
		public IAsyncResult BeginDownload(string sourcePathName, string destinationPathName)
		{
			// A null state object; completion is still reported through DownloadCompleted.
			return BeginDownload(sourcePathName, destinationPathName, null);
		}

		/// <summary>
		/// Begins an asynchronous download.
		/// </summary>
		/// <params name="sourcePathName">The local path name.</params>
		/// <params name="destinationPathName">The remote path name.</params>
		/// <params name="stateObject">The user state.</params>
		/// <returns>An async result.</returns>
		public IAsyncResult BeginDownload(string sourcePathName, string destinationPathName, object stateObject)
		{
			// Create the callback delegate.
			AsyncCallback asyncCallback = new AsyncCallback(DownloadAsyncCallback);

			// Invoke the command asynchronously.
			return BeginDownload(sourcePathName, destinationPathName, stateObject, asyncCallback);
		}

		/// <summary>
		/// Begins an asynchronous download.
		/// </summary>
		/// <params name="sourcePathName">The local path name.</params>
		/// <params name="destinationPathName">The remote path name.</params>
		/// <params name="stateObject">The user state.</params>
		/// <params name="asyncCallback">The callback delegate.</params>
		/// <returns>An async result.</returns>
		public IAsyncResult BeginDownload(string sourcePathName, string destinationPathName, object stateObject, AsyncCallback asyncCallback)
		{
			// Create the download delegate.
			DownloadCallback downloadCallback = new DownloadCallback(Download);

			// Invoke the command asynchronously.
			return downloadCallback.BeginInvoke(sourcePathName, destinationPathName, asyncCallback, stateObject);
		}

		/// <summary>
		/// Ends an asynchronous download.
		/// </summary>
		/// <params name="asyncResult">The async result.</params>
		public void EndDownload(IAsyncResult asyncResult)
		{
			// Get the downloadCallback delegate.
			DownloadCallback downloadCallback = (DownloadCallback)((System.Runtime.Remoting.Messaging.AsyncResult)asyncResult).AsyncDelegate;

			// End the asynchronous command.
			downloadCallback.EndInvoke(asyncResult);
		}

		#region Private

        private delegate void UploadCallback(string sourcePathName, string destinationPathName);
        private delegate void DownloadCallback(string sourcePathName, string destinationPathName);

        private void OnUploadCompleted(IAsyncResult asyncResult)
        {
            // With a synchronizing object the handler is queued with BeginInvoke, so it runs later
            // on that object's thread and this thread does not wait for it.
            if (UploadCompleted != null)
                if (synchronizingObject != null)
                    synchronizingObject.BeginInvoke(UploadCompleted, new object[] {this, new FtpOperationCompletedEventArgs(asyncResult)});
                else
                    UploadCompleted(this, new FtpOperationCompletedEventArgs(asyncResult));
        }

        private void OnDownloadCompleted(IAsyncResult asyncResult)
        {
            if (DownloadCompleted != null)
                if (synchronizingObject != null)
                    synchronizingObject.BeginInvoke(DownloadCompleted, new object[] {this, new FtpOperationCompletedEventArgs(asyncResult)});
                else
                    DownloadCompleted(this, new FtpOperationCompletedEventArgs(asyncResult));
        }

		private void OnDataTransferred(object sender, DataTransferredEventArgs e)
		{
			if (DataTransferred != null)
                DataTransferred(sender, e);
		}

        /// <summary>
        /// Runs on the transfer thread for each failed attempt; marshalled like the completion
        /// events.
        /// </summary>
        private void OnTransferError(int retryNumber, long restartMarker, Exception exception)
        {
            if (TransferError != null)
                if (synchronizingObject != null)
                    synchronizingObject.BeginInvoke(TransferError, new object[] {this, new FailSafeTransferEventArgs(retryNumber, restartMarker, exception)});
                else
                    TransferError(this, new FailSafeTransferEventArgs(retryNumber, restartMarker, exception));
        }

		private void UploadAsyncCallback(IAsyncResult asyncResult)
		{
            OnUploadCompleted(asyncResult);
		}

		private void DownloadAsyncCallback(IAsyncResult asyncResult)
		{
            OnDownloadCompleted(asyncResult);
		}

        // Determine the offset at which to resume the upload.
		private long GetUploadRestartMarker(FtpClient ftpClient, string fileName)
		{
			// No remote file means a fresh upload from offset 0.
			if (!ftpClient.RemoteFile.Exists(fileName))
			{
				return 0;
			}

			// The size comes from parsing the server's listing line for this file.
			return DirectoryListParser.ParseDirectoryListItem(ftpClient.RemoteFile.List(fileName)).Size;
		}

        // Determine the offset at which to resume the download.
		private long GetDownloadRestartMarker(string fileName)
		{
			// No local file means a fresh download from offset 0.
			if (!System.IO.File.Exists(fileName))
			{
				return 0;
			}

			return new System.IO.FileInfo(fileName).Length;
		}

		#endregion
	}
}
