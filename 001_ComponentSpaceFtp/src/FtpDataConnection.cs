using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Runtime.ExceptionServices;
using System.Text.RegularExpressions;
using System.Threading;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// FTP data connection: opens one connection per transfer (PASV, or PORT when asked) and
	/// moves the data.
	/// </summary>
	public class FtpDataConnection
	{
		/// <summary>
		/// Raised on the transfer thread, without marshalling, for every buffer moved.
		/// </summary>
		public event DataTransferredEventHandler DataTransferred;

		internal FtpDataConnection(FtpClient ftpClient)
		{
			this.ftpClient = ftpClient;
		}

		/// <summary>
		/// Runs a transfer command (STOR, RETR, LIST) over a new data connection, sending REST
		/// first when restartMarker is above 0. The local stream is opened once the server has
		/// accepted the command, and closed at the end.
		/// </summary>
		internal void Transfer(string command, long restartMarker, bool upload, Func<Stream> openLocalStream)
		{
			Stream localStream = null;

			try
			{
				Open();

				if (restartMarker > 0)
				{
					ftpClient.Execute("REST " + restartMarker);
				}

				string reply = ftpClient.Execute(command);

				if (!reply.StartsWith("1"))
				{
					throw new FtpException(reply);
				}

				Exception exception = null;

				try
				{
					Accept();
					localStream = openLocalStream();

					NetworkStream dataStream = dataClient.GetStream();
					Stream source = upload ? localStream : dataStream;
					Stream destination = upload ? dataStream : localStream;
					byte[] buffer = new byte[bufferSize];
					long bytesTransferred = 0;
					int count;

					while ((count = source.Read(buffer, 0, buffer.Length)) > 0)
					{
						destination.Write(buffer, 0, count);
						bytesTransferred += count;
						OnDataTransferred(bytesTransferred);
					}
				}
				catch (Exception e)
				{
					exception = e;
				}

				// Closing the data connection ends an upload; the final reply follows.
				Close();
				reply = ftpClient.ReadReply();

				if (ftpClient.AbortRequested)
				{
					throw new FtpException("The transfer has been aborted.");
				}

				if (exception != null)
				{
					ExceptionDispatchInfo.Capture(exception).Throw();
				}

				FtpClient.CheckReply(reply);
			}
			finally
			{
				Close();

				if (localStream != null)
				{
					localStream.Close();
				}
			}
		}

		/// <summary>
		/// Closes the data connection; an abort calls it from another thread.
		/// </summary>
		internal void Close()
		{
			TcpClient client = Interlocked.Exchange(ref dataClient, null);
			TcpListener server = Interlocked.Exchange(ref listener, null);

			if (client != null)
			{
				client.Close();
			}

			if (server != null)
			{
				server.Stop();
			}
		}

		#region Private

		private const int bufferSize = 8192;

		private FtpClient ftpClient;
		private TcpClient dataClient;
		private TcpListener listener;

		private void Open()
		{
			if (ftpClient.DataConnectionType == DataConnectionType.Active)
			{
				listener = new TcpListener(ftpClient.ControlLocalEndPoint.Address, 0);
				listener.Start();

				IPEndPoint endPoint = (IPEndPoint)listener.LocalEndpoint;
				ftpClient.Execute("PORT " + endPoint.Address.ToString().Replace('.', ',') + "," + (endPoint.Port >> 8) + "," + (endPoint.Port & 255));
			}
			else
			{
				string reply = ftpClient.Execute("PASV");
				Match match = Regex.Match(reply, @"(\d+),(\d+),(\d+),(\d+),(\d+),(\d+)");

				if (!match.Success)
				{
					throw new FtpException("Unrecognised PASV reply: " + reply);
				}

				TcpClient client = new TcpClient();
				client.ReceiveTimeout = FtpClient.timeout;
				client.SendTimeout = FtpClient.timeout;
				dataClient = client;
				client.Connect(match.Groups[1] + "." + match.Groups[2] + "." + match.Groups[3] + "." + match.Groups[4],
					int.Parse(match.Groups[5].Value) * 256 + int.Parse(match.Groups[6].Value));
			}
		}

		private void Accept()
		{
			TcpListener server = listener;

			if (server != null)
			{
				if (!server.Server.Poll(FtpClient.timeout * 1000, SelectMode.SelectRead))
				{
					throw new FtpException("The server has not opened the data connection.");
				}

				dataClient = server.AcceptTcpClient();
				dataClient.ReceiveTimeout = FtpClient.timeout;
				dataClient.SendTimeout = FtpClient.timeout;
				Interlocked.Exchange(ref listener, null).Stop();
			}
		}

		private void OnDataTransferred(long bytesTransferred)
		{
			DataTransferredEventArgs e = new DataTransferredEventArgs(bytesTransferred);

			if (DataTransferred != null)
				DataTransferred(this, e);

			ftpClient.RemoteFile.OnDataTransferred(e);
		}

		#endregion
	}
}
