/*
 * Test helpers. FtpServer starts a local FTP server process on a port picked by FreePort, with a
 * fresh temporary root, and waits until the port accepts TCP connections. Dispose stops the
 * process and deletes the root. QueueInvoker runs queued delegates one by one on its own
 * background thread so that the client's events can be marshalled to it.
 */
using System;
using System.Collections.Concurrent;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace ComponentSpace.Ftp.Tests
{
	/// <summary>
	/// Debian's pyftpdlib on a free loopback port with a temporary root, stopped on Dispose.
	/// </summary>
	sealed class FtpServer : IDisposable
	{
		/// <summary>
		/// These credentials are passed to the server's command line and used by Connect.
		/// </summary>
		public const string User = "ftpuser", Password = "FTP_PASSWORD";
		/// <summary>
		/// A Guid name gives each instance its own root, so tests running in parallel never share
		/// files.
		/// </summary>
		public readonly string Root = Path.Combine(Path.GetTempPath(), "ftptest-" + Guid.NewGuid().ToString("N"));
		public readonly int Port = FreePort();
		readonly Process process;

		public FtpServer()
		{
			// PendingUploads is created before the server starts because tests write into it
			// directly.
			Directory.CreateDirectory(Path.Combine(Root, "PendingUploads"));
			ProcessStartInfo info = new ProcessStartInfo("/usr/bin/python3",
				"-m pyftpdlib -i 127.0.0.1 -p " + Port + " -w -d " + Root + " -u " + User + " -P " + Password);
			info.UseShellExecute = false;
			// Both streams are redirected and read asynchronously by empty handlers, which keeps
			// the pipes drained so the server never blocks on a full buffer.
			info.RedirectStandardError = info.RedirectStandardOutput = true;
			process = Process.Start(info);
			process.ErrorDataReceived += delegate {};
			process.OutputDataReceived += delegate {};
			process.BeginErrorReadLine();
			process.BeginOutputReadLine();
			// Polls every 50 ms for up to ten seconds. On timeout it kills the process and
			// rethrows the last SocketException.
			for (DateTime end = DateTime.Now.AddSeconds(10); ; Thread.Sleep(50))
			{
				try { using (new TcpClient("127.0.0.1", Port)) return; }
				catch (SocketException) { if (DateTime.Now > end) { Dispose(); throw; } }
			}
		}

		public static int FreePort()
		{
			// Port 0 lets the OS choose a free port, and stopping the listener releases it for the
			// server.
			TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
			listener.Start();
			int port = ((IPEndPoint)listener.LocalEndpoint).Port;
			listener.Stop();
			return port;
		}

		public FtpClient Connect()
		{
			FtpClient client = new FtpClient();
			client.Connect("127.0.0.1", Port, User, Password);
			return client;
		}

		public string PathOf(string name) { return Path.Combine(Root, name); }

		public void Stop()
		{
			// Kill on a process that has already exited throws InvalidOperationException, so Stop
			// followed by Dispose does not fail.
			try { process.Kill(); process.WaitForExit(5000); } catch (InvalidOperationException) {}
		}

		public void Dispose()
		{
			Stop();
			try { Directory.Delete(Root, true); } catch (IOException) {}
		}

		public static byte[] Data(int length)
		{
			byte[] data = new byte[length];
			// Seeding with the length makes the bytes repeatable for a given size.
			new Random(length).NextBytes(data);
			return data;
		}

		// A local file inside the temporary root, so Dispose removes it.
		public string LocalFile(byte[] data)
		{
			string path = PathOf(Guid.NewGuid().ToString("N") + ".local");
			File.WriteAllBytes(path, data);
			return path;
		}
	}

	/// <summary>
	/// A synchronizing object like a form: BeginInvoke queues the call for its own thread.
	/// </summary>
	sealed class QueueInvoker : ISynchronizeInvoke, IDisposable
	{
		readonly BlockingCollection<Action> queue = new BlockingCollection<Action>();
		public readonly Thread Thread;

		public QueueInvoker()
		{
			// GetConsumingEnumerable blocks while the queue is empty and ends once Dispose calls
			// CompleteAdding.
			Thread = new Thread(delegate() { foreach (Action action in queue.GetConsumingEnumerable()) action(); });
			Thread.IsBackground = true;
			Thread.Start();
		}

		public bool InvokeRequired { get { return Thread.CurrentThread != Thread; } }
		/// <summary>
		/// BeginInvoke returns null, which is why EndInvoke is unsupported.
		/// </summary>
		public IAsyncResult BeginInvoke(Delegate method, object[] args) { queue.Add(delegate { method.DynamicInvoke(args); }); return null; }
		public object EndInvoke(IAsyncResult result) { throw new NotSupportedException(); }
		public object Invoke(Delegate method, object[] args) { throw new NotSupportedException("Invoke would block the transfer thread."); }
		public void Dispose() { queue.CompleteAdding(); }
	}
}
