/*
 * xUnit tests that run FtpClient against a real FTP server process on loopback. They cover login,
 * upload and download with restart offsets, LIST parsing, asynchronous Begin/End calls whose
 * events are marshalled through QueueInvoker, abort, and the command trace. Each test builds its
 * own FtpServer and client in using blocks, so every server process and its temporary root are
 * removed even when an assertion fails. Remote paths are passed with backslashes, and the
 * assertions find the results under forward-slash folders in the server root.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using Xunit;

namespace ComponentSpace.Ftp.Tests
{
	public class FtpClientTests
	{
		/// <summary>
		/// A wait that times out fails the test after ten seconds instead of hanging the run.
		/// </summary>
		static void Wait(WaitHandle handle) { Assert.True(handle.WaitOne(10000), "timed out"); }

		[Fact]
		public void ConnectLogsInRefusesWrongPasswordAndNoticesADroppedConnection()
		{
			using (FtpServer server = new FtpServer())
			using (FtpClient client = new FtpClient())
			{
				string local = server.LocalFile(FtpServer.Data(10));
				// Before Connect has run, starting a transfer throws FtpException.
				Assert.Throws<FtpException>(() => client.RemoteFile.BeginUpload(local, "a"));
				// A rejected password makes Connect throw and leaves Connected false, so the next
				// Connect starts from a clean state.
				Assert.Throws<FtpException>(() => client.Connect("127.0.0.1", server.Port, FtpServer.User, "wrong"));
				Assert.False(client.Connected);

				client.Connect("127.0.0.1", server.Port, FtpServer.User, FtpServer.Password);
				Assert.True(client.Connected);
				// A second connect on a client that is already connected is refused.
				Assert.Throws<FtpException>(() => client.BeginConnect("127.0.0.1", server.Port, FtpServer.User, FtpServer.Password));
				client.Disconnect();
				Assert.False(client.Connected);

				client.Connect("127.0.0.1", server.Port, FtpServer.User, FtpServer.Password);
				server.Stop();
				// SpinUntil returns false on timeout rather than throwing, so the next assertion
				// is what fails if the dropped connection goes unnoticed within five seconds.
				SpinWait.SpinUntil(() => !client.Connected, 5000);
				Assert.False(client.Connected);
				// Once the server is gone, commands throw FtpException.
				Assert.Throws<FtpException>(() => client.RemoteFile.List("x"));
			}
		}

		[Fact]
		public void UploadSendsBackslashPathsAsFoldersAndResumes()
		{
			using (FtpServer server = new FtpServer())
			using (FtpClient client = server.Connect())
			{
				byte[] data = FtpServer.Data(100000);
				string local = server.LocalFile(data);
				// The backslash path arrives as the server folder PendingUploads/a.bin, and offset
				// 0 sends the whole file.
				client.RemoteFile.RestartUpload(local, "PendingUploads\\a.bin", 0);
				Assert.Equal(data, File.ReadAllBytes(server.PathOf("PendingUploads/a.bin")));

				// The server copy is seeded with the first 40000 bytes, so a restart at 40000 must
				// send only bytes 40000 to 99999 to rebuild the full 100000.
				File.WriteAllBytes(server.PathOf("PendingUploads/b.bin"), data.Take(40000).ToArray());
				client.RemoteFile.RestartUpload(local, "PendingUploads\\b.bin", 40000);
				Assert.Equal(data, File.ReadAllBytes(server.PathOf("PendingUploads/b.bin")));

				// A missing remote folder fails on the server side, while a missing local file
				// fails with FileNotFoundException.
				Assert.Throws<FtpException>(() => client.RemoteFile.RestartUpload(local, "missing\\c.bin", 0));
				Assert.Throws<FileNotFoundException>(() => client.RemoteFile.RestartUpload(local + ".none", "PendingUploads\\c.bin", 0));
				Assert.True(client.RemoteFile.Exists("PendingUploads\\a.bin"));
			}
		}

		[Fact]
		public void DownloadResumesAndWorksOverActiveConnections()
		{
			using (FtpServer server = new FtpServer())
			using (FtpClient client = server.Connect())
			{
				byte[] data = FtpServer.Data(100000);
				File.WriteAllBytes(server.PathOf("PendingUploads/d.bin"), data);
				string local = server.PathOf("copy.bin");
				client.RemoteFile.RestartDownload("PendingUploads\\d.bin", local, 0);
				Assert.Equal(data, File.ReadAllBytes(local));

				// The local copy is cut to 30000 bytes, and a restart at 30000 must append the
				// remaining 70000.
				File.WriteAllBytes(local, data.Take(30000).ToArray());
				client.RemoteFile.RestartDownload("PendingUploads\\d.bin", local, 30000);
				Assert.Equal(data, File.ReadAllBytes(local));

				// In active mode the server opens the data connection back to the client, so this
				// covers the other data path.
				client.DataConnectionType = DataConnectionType.Active;
				File.Delete(local);
				client.RemoteFile.RestartDownload("PendingUploads\\d.bin", local, 0);
				Assert.Equal(data, File.ReadAllBytes(local));

				// A failed download must not leave an empty local file behind.
				Assert.Throws<FtpException>(() => client.RemoteFile.RestartDownload("PendingUploads\\none.bin", local + ".none", 0));
				Assert.False(File.Exists(local + ".none"));
			}
		}

		[Fact]
		public void ListAndExistsGiveTheSizeOfARemoteFile()
		{
			using (FtpServer server = new FtpServer())
			using (FtpClient client = server.Connect())
			{
				File.WriteAllBytes(server.PathOf("PendingUploads/l.bin"), FtpServer.Data(1234));
				Assert.True(client.RemoteFile.Exists("PendingUploads\\l.bin"));
				Assert.False(client.RemoteFile.Exists("PendingUploads\\none.bin"));
				string listing = client.RemoteFile.List("PendingUploads\\l.bin");
				Assert.Contains("l.bin", listing);
				// The size is read from the raw LIST reply, which ties the listing format to
				// DirectoryListParser.
				Assert.Equal(1234, DirectoryListParser.ParseDirectoryListItem(listing).Size);
			}
		}

		[Fact]
		public void ListParserReadsUnixAndDosLinesAndRejectsOthers()
		{
			// A Unix line preceded by a "total" line still yields the size from the file's own
			// line.
			Assert.Equal(100000, DirectoryListParser.ParseDirectoryListItem("total 8\r\n-rw-r--r--   1 root     root       100000 Dec 14 22:51 debug.exe\r\n").Size);
			// A DOS line whose name contains a space, and a <DIR> line that yields size 0.
			Assert.Equal(2048, DirectoryListParser.ParseDirectoryListItem("12-14-05  10:51PM                 2048 my file.dll").Size);
			Assert.Equal(0, DirectoryListParser.ParseDirectoryListItem("12-14-05  10:51PM       <DIR>          debug").Size);
			// A reply text or a blank line is not a listing and throws FtpException.
			Assert.Throws<FtpException>(() => DirectoryListParser.ParseDirectoryListItem("550 No such file"));
			Assert.Throws<FtpException>(() => DirectoryListParser.ParseDirectoryListItem("\r\n"));
		}

		[Fact]
		public void AsyncOperationsRaiseMarshalledEventsAndEndRethrows()
		{
			using (FtpServer server = new FtpServer())
			using (QueueInvoker invoker = new QueueInvoker())
			using (FtpClient client = new FtpClient())
			{
				byte[] data = FtpServer.Data(300000);
				string local = server.LocalFile(data), copy = server.PathOf("copy.bin");
				List<string> events = new List<string>();
				List<long> totals = new List<long>();
				IAsyncResult connectResult = null;
				AutoResetEvent done = new AutoResetEvent(false);
				Exception failure = null;
				// With a SynchronizingObject set, events are raised on the invoker's thread.
				// QueueInvoker.Invoke throws, so only BeginInvoke marshalling can work here.
				client.SynchronizingObject = invoker;
				client.ConnectCompleted += (s, e) =>
				{
					Assert.Same(invoker.Thread, Thread.CurrentThread);
					connectResult = e.AsyncResult;
					// EndConnect rethrows any failure of the asynchronous connect. Record keeps
					// the exception so the invoker thread never throws and the test thread checks
					// it.
					failure = Record(() => client.EndConnect(e.AsyncResult));
					events.Add("connect " + client.Connected);
					done.Set();
				};
				client.RemoteFile.DataTransferred += (s, e) => { totals.Add(e.BytesTransferred); events.Add("data"); };
				client.RemoteFile.UploadCompleted += (s, e) =>
				{
					failure = Record(() => client.RemoteFile.EndUpload(e.AsyncResult));
					events.Add("upload " + client.Connected);
					done.Set();
				};
				client.RemoteFile.DownloadCompleted += (s, e) => { events.Add("download " + client.Connected); done.Set(); };

				// Nothing listens on a fresh FreePort, so the connect fails with a SocketException
				// that surfaces through EndConnect.
				client.BeginConnect("127.0.0.1", FtpServer.FreePort(), FtpServer.User, FtpServer.Password);
				Wait(done);
				Assert.IsAssignableFrom<System.Net.Sockets.SocketException>(failure);
				Assert.Equal("connect False", events.Last());

				client.BeginConnect("127.0.0.1", server.Port, FtpServer.User, FtpServer.Password);
				Wait(done);
				Assert.Null(failure);
				Assert.Equal("connect True", events.Last());

				events.Clear();
				// the first buffer holds the transfer (on its own thread) until the busy client has refused a second one
				ManualResetEvent moving = new ManualResetEvent(false), refused = new ManualResetEvent(false);
				// The handler holds the data thread on the first buffer, which guarantees the
				// upload is still running when the second transfer is attempted.
				client.FtpDataConnection.DataTransferred += (s, e) => { moving.Set(); refused.WaitOne(10000); };
				client.RemoteFile.BeginUpload(local, "PendingUploads\\u.bin");
				Assert.True(moving.WaitOne(10000));
				// A client that is busy with one transfer refuses to start another.
				Assert.Throws<FtpException>(() => client.RemoteFile.BeginDownload("PendingUploads\\u.bin", copy));
				refused.Set();
				Wait(done);
				Assert.Null(failure);
				Assert.Equal("upload True", events.Last());
				// The last progress event arrives before UploadCompleted.
				Assert.Equal("data", events[events.Count - 2]);
				// BytesTransferred is a running total: it rises strictly from event to event and
				// ends at 300000.
				Assert.Equal(data.Length, totals.Last());
				Assert.True(totals.Count > 1 && totals.Zip(totals.Skip(1), (a, b) => a < b).All(x => x));
				Assert.Equal(data, File.ReadAllBytes(server.PathOf("PendingUploads/u.bin")));
				// An IAsyncResult from a different operation is rejected with ArgumentException.
				Assert.Throws<ArgumentException>(() => client.RemoteFile.EndUpload(connectResult));

				totals.Clear();
				client.RemoteFile.BeginDownload("PendingUploads\\u.bin", copy);
				Wait(done);
				Assert.Equal("download True", events.Last());
				Assert.Equal(data, File.ReadAllBytes(copy));
				Assert.Equal(data.Length, totals.Last());

				// A missing local file ends the upload through EndUpload with
				// FileNotFoundException, and the control connection stays open.
				client.RemoteFile.BeginUpload(local + ".none", "PendingUploads\\v.bin");
				Wait(done);
				Assert.IsType<FileNotFoundException>(failure);
				Assert.Equal("upload True", events.Last());
			}
		}

		/// <summary>
		/// Runs the action and returns the exception it threw, or null on success.
		/// </summary>
		static Exception Record(Action action)
		{
			try { action(); return null; }
			catch (Exception e) { return e; }
		}

		[Fact]
		public void DisconnectInACompletedHandlerLetsTheLastUploadFinish()
		{
			using (FtpServer server = new FtpServer())
			using (QueueInvoker invoker = new QueueInvoker())
			using (FtpClient client = server.Connect())
			{
				// The file is large enough that the upload is still running when Disconnect is
				// called.
				byte[] data = FtpServer.Data(3000000);
				string local = server.LocalFile(data);
				ManualResetEvent done = new ManualResetEvent(false);
				bool connectedInHandler = true;
				client.SynchronizingObject = invoker;
				client.RemoteFile.UploadCompleted += (s, e) => { connectedInHandler = client.Connected; done.Set(); };
				// Both calls run as one queued action on the invoker thread, so UploadCompleted
				// cannot run between them. The test expects the upload to finish in full and the
				// handler to see Connected false.
				invoker.BeginInvoke(new Action(() => { client.RemoteFile.BeginUpload(local, "PendingUploads\\w.bin"); client.Disconnect(); }), null);
				Wait(done);
				Assert.False(connectedInHandler);
				Assert.Equal(data, File.ReadAllBytes(server.PathOf("PendingUploads/w.bin")));
			}
		}

		[Fact]
		public void AbortStopsADownloadAndKeepsTheConnectionUsable()
		{
			using (FtpServer server = new FtpServer())
			using (FtpClient client = server.Connect())
			{
				// SetLength makes a 50,000,000-byte file without writing data, so it is large
				// enough for an abort to cut the transfer short.
				using (FileStream big = File.Create(server.PathOf("big.bin"))) big.SetLength(50000000);
				string local = server.PathOf("copy.bin");
				AutoResetEvent aborted = new AutoResetEvent(false), downloaded = new AutoResetEvent(false);
				// failure starts non-null, so the later Assert.Null also proves that EndAbort ran.
				Exception failure = new Exception("not ended");
				client.AbortCompleted += (s, e) => { failure = Record(() => client.EndAbort(e.AsyncResult)); aborted.Set(); };
				client.RemoteFile.DownloadCompleted += (s, e) => downloaded.Set();
				DataTransferredEventHandler abortOnce = null;
				// The handler unsubscribes itself before calling BeginAbort, so the abort is
				// requested only once.
				abortOnce = (s, e) => { client.FtpDataConnection.DataTransferred -= abortOnce; client.BeginAbort(); };
				client.FtpDataConnection.DataTransferred += abortOnce;

				client.RemoteFile.BeginDownload("big.bin", local);
				Wait(downloaded);
				Wait(aborted);
				Assert.Null(failure);
				// The local file is shorter than the remote one, which shows the transfer was cut
				// off.
				Assert.True(new FileInfo(local).Length < 50000000);
				Assert.True(client.Connected);
				Assert.Contains("big.bin", client.RemoteFile.List("big.bin"));

				// An abort with no transfer running still completes without error.
				client.BeginAbort();
				Wait(aborted);
				Assert.Null(failure);
				Assert.True(client.RemoteFile.Exists("big.bin"));
			}
		}

		[Fact]
		public void CommandTracedShowsCommandsAndRepliesButNotThePassword()
		{
			using (FtpServer server = new FtpServer())
			using (FtpClient client = new FtpClient())
			{
				List<string> lines = new List<string>();
				client.CommandTraced += (s, e) => lines.Add(e.TraceText);
				client.Connect("127.0.0.1", server.Port, FtpServer.User, FtpServer.Password);
				client.RemoteFile.Exists("PendingUploads");
				Assert.Contains("USER ftpuser", lines);
				// The PASS command is traced with asterisks, and no trace line contains the real
				// password.
				Assert.Contains("PASS ********", lines);
				Assert.DoesNotContain(lines, l => l.Contains(FtpServer.Password));
				Assert.Contains(lines, l => l.StartsWith("230"));
				Assert.Contains("LIST PendingUploads", lines);
			}
		}

		[Fact]
		public void FileModificationTimeCommandTextRoundTrips()
		{
			// The parsed PathName excludes the command word and the trailing CRLF, and ToString
			// rebuilds the exact text.
			FileModificationTimeCommand command = new FileModificationTimeCommand("MDTM dir/a.txt\r\n");
			Assert.Equal("dir/a.txt", command.PathName);
			Assert.Equal("MDTM dir/a.txt\r\n", command.ToString());
		}
	}
}
