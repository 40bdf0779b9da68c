using System;
using System.IO;
using System.Text;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// Remote file operations of an FTP client. Backslashes in remote path names are sent as '/'.
	/// </summary>
	public class RemoteFile
	{
		public event FtpOperationCompletedEventHandler UploadCompleted;
		public event FtpOperationCompletedEventHandler DownloadCompleted;
		public event DataTransferredEventHandler       DataTransferred;

		internal RemoteFile(FtpClient ftpClient)
		{
			this.ftpClient = ftpClient;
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
		/// Begins uploading a local file; UploadCompleted is raised on success and on failure.
		/// </summary>
		public IAsyncResult BeginUpload(string localPathName, string remotePathName)
		{
			FtpAsyncResult asyncResult = ftpClient.BeginOperation("Upload");

			return ftpClient.Start(asyncResult, delegate {Store(localPathName, remotePathName, 0);},
				delegate {ftpClient.Raise(UploadCompleted, this, new FtpOperationCompletedEventArgs(asyncResult));});
		}

		/// <summary>
		/// Ends uploading; rethrows the upload failure.
		/// </summary>
		public void EndUpload(IAsyncResult asyncResult)
		{
			FtpAsyncResult.End(asyncResult, ftpClient, "Upload");
		}

		/// <summary>
		/// Begins downloading a remote file into a local file, which is created or overwritten;
		/// DownloadCompleted is raised on success and on failure.
		/// </summary>
		public IAsyncResult BeginDownload(string remotePathName, string localPathName)
		{
			FtpAsyncResult asyncResult = ftpClient.BeginOperation("Download");

			return ftpClient.Start(asyncResult, delegate {Retrieve(remotePathName, localPathName, 0);},
				delegate {ftpClient.Raise(DownloadCompleted, this, new FtpOperationCompletedEventArgs(asyncResult));});
		}

		/// <summary>
		/// Returns whether the remote file exists (its LIST is not refused with 550).
		/// </summary>
		public bool Exists(string remotePathName)
		{
			bool exists = true;

			ftpClient.Run(ftpClient.BeginOperation("List"), delegate
			{
				try
				{
					ftpClient.FtpDataConnection.Transfer("LIST " + RemotePath(remotePathName), 0, false, delegate {return new MemoryStream();});
				}
				catch (FtpException exception) when (exception.Message.StartsWith("550"))
				{
					exists = false;
				}
			});

			return exists;
		}

		/// <summary>
		/// Returns the server's LIST reply for the path; for a file, a single line.
		/// </summary>
		public string List(string remotePathName)
		{
			MemoryStream stream = new MemoryStream();

			ftpClient.Run(ftpClient.BeginOperation("List"), delegate
			{
				ftpClient.FtpDataConnection.Transfer("LIST " + RemotePath(remotePathName), 0, false, delegate {return stream;});
			});

			return Encoding.UTF8.GetString(stream.ToArray());
		}

		/// <summary>
		/// Uploads a local file from the restart marker on (REST when above 0).
		/// </summary>
		public void RestartUpload(string localPathName, string remotePathName, long restartMarker)
		{
			ftpClient.Run(ftpClient.BeginOperation("Upload"), delegate {Store(localPathName, remotePathName, restartMarker);});
		}

		/// <summary>
		/// Downloads a remote file from the restart marker on (REST when above 0), writing the
		/// local file from that offset.
		/// </summary>
		public void RestartDownload(string remotePathName, string localPathName, long restartMarker)
		{
			ftpClient.Run(ftpClient.BeginOperation("Download"), delegate {Retrieve(remotePathName, localPathName, restartMarker);});
		}

		/// <summary>
		/// Raises DataTransferred, marshalled like the other events.
		/// </summary>
		internal void OnDataTransferred(DataTransferredEventArgs e)
		{
			ftpClient.Raise(DataTransferred, ftpClient.FtpDataConnection, e);
		}

		#region Private

		private FtpClient ftpClient;
		private TransferMode transferMode;

		private static string RemotePath(string remotePathName)
		{
			return remotePathName.Replace('\\', '/');
		}

		private void SetType()
		{
			ftpClient.Execute(transferMode == TransferMode.Binary ? "TYPE I" : "TYPE A");
		}

		private void Store(string localPathName, string remotePathName, long restartMarker)
		{
			using (FileStream localStream = new FileStream(localPathName, FileMode.Open, FileAccess.Read))
			{
				localStream.Position = restartMarker;
				SetType();
				ftpClient.FtpDataConnection.Transfer("STOR " + RemotePath(remotePathName), restartMarker, true, delegate {return localStream;});
			}
		}

		private void Retrieve(string remotePathName, string localPathName, long restartMarker)
		{
			SetType();
			ftpClient.FtpDataConnection.Transfer("RETR " + RemotePath(remotePathName), restartMarker, false, delegate
			{
				FileStream localStream = new FileStream(localPathName, restartMarker > 0 ? FileMode.OpenOrCreate : FileMode.Create, FileAccess.Write);
				localStream.Position = restartMarker;
				return localStream;
			});
		}

		#endregion
	}
}
