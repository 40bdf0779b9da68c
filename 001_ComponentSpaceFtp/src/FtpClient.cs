using System;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// FTP client: the control connection to one server (RFC 959) and the operations run over it.
	/// One operation runs at a time; a Begin call while another runs throws an FtpException.
	/// </summary>
	public class FtpClient : IDisposable
	{
		public event FtpOperationCompletedEventHandler ConnectCompleted;
		public event FtpOperationCompletedEventHandler AbortCompleted;
		public event CommandTracedEventHandler         CommandTraced;

		/// <summary>
		/// Constructs an FTP client object. Nothing is opened before Connect or BeginConnect.
		/// </summary>
		public FtpClient()
		{
			ftpDataConnection = new FtpDataConnection(this);
			remoteFile = new RemoteFile(this);
		}

		/// <summary>
		/// Gets or sets the object used to marshal the event handler calls (with BeginInvoke).
		/// </summary>
		public ISynchronizeInvoke SynchronizingObject
		{
			get {return synchronizingObject;}
			set {synchronizingObject = value;}
		}

		/// <summary>
		/// Gets or sets the data connection type used by each transfer.
		/// </summary>
		public DataConnectionType DataConnectionType
		{
			get {return dataConnectionType;}
			set {dataConnectionType = value;}
		}

		/// <summary>
		/// Gets the data connection, whose DataTransferred event is raised on the transfer thread.
		/// </summary>
		public FtpDataConnection FtpDataConnection
		{
			get {return ftpDataConnection;}
		}

		/// <summary>
		/// Gets the remote file operations.
		/// </summary>
		public RemoteFile RemoteFile
		{
			get {return remoteFile;}
		}

		/// <summary>
		/// Gets whether the client is connected and logged in. While idle, a control connection
		/// that the server has closed, or on which it has sent a reply unasked (421), is closed.
		/// </summary>
		public bool Connected
		{
			get
			{
				lock (syncRoot)
				{
					if (connected && operation == null && controlClient.Client.Poll(0, SelectMode.SelectRead))
					{
						Ftp.Trace("The control connection has been closed by the server.");
						CloseControl();
					}

					return connected;
				}
			}
		}

		/// <summary>
		/// Connects to the server and logs in.
		/// </summary>
		public void Connect(string serverAddress, int port, string userName, string password)
		{
			Run(BeginOperation("Connect"), delegate {Login(serverAddress, port, userName, password);});
		}

		/// <summary>
		/// Begins connecting and logging in; ConnectCompleted is raised on success and on failure.
		/// </summary>
		public IAsyncResult BeginConnect(string serverAddress, int port, string userName, string password)
		{
			FtpAsyncResult asyncResult = BeginOperation("Connect");

			return Start(asyncResult, delegate {Login(serverAddress, port, userName, password);},
				delegate {Raise(ConnectCompleted, this, new FtpOperationCompletedEventArgs(asyncResult));});
		}

		/// <summary>
		/// Ends connecting; rethrows the connect failure.
		/// </summary>
		public void EndConnect(IAsyncResult asyncResult)
		{
			FtpAsyncResult.End(asyncResult, this, "Connect");
		}

		/// <summary>
		/// Begins aborting the running operation (ABOR, and the data connection is closed);
		/// AbortCompleted is raised once that operation has ended.
		/// </summary>
		public IAsyncResult BeginAbort()
		{
			FtpAsyncResult running;

			lock (syncRoot)
			{
				running = operation;

				if (running == null)
				{
					FtpAsyncResult abortResult = BeginOperation("Abort");

					return Start(abortResult, delegate {Execute("ABOR");},
						delegate {Raise(AbortCompleted, this, new FtpOperationCompletedEventArgs(abortResult));});
				}

				Ftp.Trace("Aborting the " + running.Name + " operation.");

				if (connected)
				{
					SendCommand("ABOR");
					abortRequested = true;
				}
				else
				{
					// A connect in progress is stopped by closing its socket.
					CloseControl();
				}

				ftpDataConnection.Close();
			}

			FtpAsyncResult asyncResult = new FtpAsyncResult(this, "Abort");

			StartThread(delegate
			{
				running.AsyncWaitHandle.WaitOne();
				asyncResult.Complete(null);
				Raise(AbortCompleted, this, new FtpOperationCompletedEventArgs(asyncResult));
			});

			return asyncResult;
		}

		/// <summary>
		/// Ends aborting.
		/// </summary>
		public void EndAbort(IAsyncResult asyncResult)
		{
			FtpAsyncResult.End(asyncResult, this, "Abort");
		}

		/// <summary>
		/// Disconnects: a connect in progress is stopped, a transfer in progress is left to
		/// finish, then QUIT is sent and the connection closed. The client can connect again.
		/// </summary>
		public void Disconnect()
		{
			FtpAsyncResult running;

			lock (syncRoot)
			{
				running = operation;

				if (running != null && running.Name == "Connect")
				{
					CloseControl();
				}
			}

			if (running != null)
			{
				running.AsyncWaitHandle.WaitOne();
			}

			lock (syncRoot)
			{
				if (connected)
				{
					try
					{
						SendCommand("QUIT");
						ReadReply();
					}
					catch (FtpException)
					{
					}
				}

				CloseControl();
			}
		}

		/// <summary>
		/// Disconnects if connected.
		/// </summary>
		public void Dispose()
		{
			Disconnect();
		}

		#region Internal

		internal bool AbortRequested
		{
			get {return abortRequested;}
		}

		/// <summary>
		/// Marks the start of an operation; throws at once when another runs, or when the client
		/// is not connected (already connected for Connect).
		/// </summary>
		internal FtpAsyncResult BeginOperation(string name)
		{
			lock (syncRoot)
			{
				if (operation != null)
				{
					throw new FtpException("Another operation (" + operation.Name + ") is in progress.");
				}

				if (name == "Connect" ? connected : !Connected)
				{
					throw new FtpException(connected ? "Already connected." : "Not connected.");
				}

				operation = new FtpAsyncResult(this, name);
				return operation;
			}
		}

		/// <summary>
		/// Runs an operation on the calling thread and rethrows its failure.
		/// </summary>
		internal void Run(FtpAsyncResult asyncResult, ThreadStart work)
		{
			Finish(asyncResult, work);
			FtpAsyncResult.End(asyncResult, this, asyncResult.Name);
		}

		/// <summary>
		/// Runs an operation on a worker thread, then calls completed to raise its event.
		/// </summary>
		internal IAsyncResult Start(FtpAsyncResult asyncResult, ThreadStart work, ThreadStart completed)
		{
			StartThread(delegate
			{
				Finish(asyncResult, work);
				completed();
			});

			return asyncResult;
		}

		/// <summary>
		/// Raises an event, through the synchronizing object's BeginInvoke when there is one.
		/// </summary>
		internal void Raise(Delegate handler, object sender, EventArgs e)
		{
			if (handler != null)
				if (synchronizingObject != null)
					synchronizingObject.BeginInvoke(handler, new object[] {sender, e});
				else
					handler.DynamicInvoke(sender, e);
		}

		/// <summary>
		/// Sends a command and reads its reply; a 4xx or 5xx reply throws an FtpException.
		/// </summary>
		internal string Execute(string command)
		{
			if (abortRequested)
			{
				throw new FtpException("The operation has been aborted.");
			}

			SendCommand(command);
			return CheckReply(ReadReply());
		}

		internal static string CheckReply(string reply)
		{
			if (reply.StartsWith("4") || reply.StartsWith("5"))
			{
				throw new FtpException(reply);
			}

			return reply;
		}

		/// <summary>
		/// Reads one reply, all lines of a multi-line reply (ddd- ... ddd ) joined.
		/// </summary>
		internal string ReadReply()
		{
			string reply = ReadLine();

			if (reply.Length > 3 && reply[3] == '-')
			{
				string lastLineStart = reply.Substring(0, 3) + " ";
				string line;

				do
				{
					line = ReadLine();
					reply += lineTerminator + line;
				}
				while (!line.StartsWith(lastLineStart));
			}

			if (reply.StartsWith("421"))
			{
				lock (syncRoot)
				{
					CloseControl();
				}
			}

			return reply;
		}

		internal IPEndPoint ControlLocalEndPoint
		{
			get {return (IPEndPoint)controlClient.Client.LocalEndPoint;}
		}

		internal const int timeout = 30000;

		#endregion

		#region Private

		private const string lineTerminator = "\r\n";
		private static readonly Encoding encoding = new UTF8Encoding(false);

		private ISynchronizeInvoke synchronizingObject;
		private DataConnectionType dataConnectionType;
		private FtpDataConnection ftpDataConnection;
		private RemoteFile remoteFile;

		private object syncRoot = new object();
		private object writeLock = new object();
		private FtpAsyncResult operation;
		private volatile bool abortRequested;
		private volatile bool connected;
		private TcpClient controlClient;
		private NetworkStream controlStream;
		private StreamReader controlReader;

		private void Login(string serverAddress, int port, string userName, string password)
		{
			Ftp.Trace("Connecting to " + serverAddress + ":" + port + ".");

			try
			{
				TcpClient tcpClient = new TcpClient();
				tcpClient.ReceiveTimeout = timeout;
				tcpClient.SendTimeout = timeout;

				lock (syncRoot)
				{
					controlClient = tcpClient;
				}

				tcpClient.Connect(serverAddress, port);
				controlStream = tcpClient.GetStream();
				controlReader = new StreamReader(controlStream, encoding);

				// The greeting, then the login.
				CheckReply(ReadReply());

				if (Execute("USER " + userName).StartsWith("331"))
				{
					Execute("PASS " + password);
				}

				connected = true;
			}
			catch (Exception)
			{
				lock (syncRoot)
				{
					CloseControl();
				}

				throw;
			}
		}

		private void Finish(FtpAsyncResult asyncResult, ThreadStart work)
		{
			Exception exception = null;

			try
			{
				work();
			}
			catch (Exception e)
			{
				Ftp.Trace(asyncResult.Name + " failed - " + e.Message);
				exception = e;
			}

			lock (syncRoot)
			{
				// ABOR has its own reply, the last one; reading it keeps replies in step.
				if (abortRequested)
				{
					abortRequested = false;

					try
					{
						ReadReply();
					}
					catch (FtpException)
					{
					}
				}

				operation = null;
			}

			asyncResult.Complete(exception);
		}

		private void StartThread(ThreadStart threadStart)
		{
			Thread thread = new Thread(threadStart);
			thread.IsBackground = true;
			thread.Start();
		}

		private void SendCommand(string command)
		{
			OnCommandTraced(command.StartsWith("PASS ") ? "PASS ********" : command);

			NetworkStream stream = controlStream;
			byte[] buffer = encoding.GetBytes(command + lineTerminator);

			try
			{
				lock (writeLock)
				{
					stream.Write(buffer, 0, buffer.Length);
				}
			}
			catch (Exception e) when (e is IOException || e is ObjectDisposedException || e is NullReferenceException)
			{
				throw ControlFailed("The control connection has failed.");
			}
		}

		private string ReadLine()
		{
			StreamReader reader = controlReader;
			string line = null;

			try
			{
				if (reader != null)
				{
					line = reader.ReadLine();
				}
			}
			catch (Exception e) when (e is IOException || e is ObjectDisposedException)
			{
				throw ControlFailed("The control connection has failed - " + e.Message);
			}

			if (line == null)
			{
				throw ControlFailed("The control connection has been closed.");
			}

			OnCommandTraced(line);
			return line;
		}

		private FtpException ControlFailed(string message)
		{
			lock (syncRoot)
			{
				CloseControl();
			}

			return new FtpException(message);
		}

		private void CloseControl()
		{
			connected = false;

			if (controlClient != null)
			{
				controlClient.Close();
			}

			controlClient = null;
			controlStream = null;
			controlReader = null;
		}

		private void OnCommandTraced(string traceText)
		{
			Ftp.Trace(traceText);
			Raise(CommandTraced, this, new CommandTracedEventArgs(traceText));
		}

		#endregion
	}
}
