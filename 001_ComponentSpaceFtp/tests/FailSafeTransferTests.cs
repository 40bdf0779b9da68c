/*
 * Tests FailSafeTransfer against a local FtpServer. A transfer that fails once partway must
 * resume, so the file ends up identical byte for byte. A transfer that keeps failing, or is
 * aborted, must end with an FtpException. The failure is injected by a DataTransferred handler
 * that throws, and the TransferError handler records each error, which tells that handler whether
 * the first attempt has already failed.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Xunit;

namespace ComponentSpace.Ftp.Tests
{
	public class FailSafeTransferTests
	{
		/// <summary>
		/// Byte count at which the first attempt is made to fail, and so the offset from which the
		/// retry is expected to resume.
		/// </summary>
		const int Dropped = 65536;

		// The first attempt fails after Dropped bytes; the second must resume from there.
		static List<long> FailOnceThenRun(FailSafeTransfer transfer, List<FailSafeTransferEventArgs> errors, Action run)
		{
			List<long> totals = new List<long>();
			transfer.RetryCount = 3;
			transfer.RetryInterval = TimeSpan.FromMilliseconds(50);
			transfer.TransferError += (s, e) => errors.Add(e);
			transfer.DataTransferred += (s, e) =>
			{
				totals.Add(e.BytesTransferred);
				// Throws only while no error has been recorded, so the retry after the first
				// failure runs to the end undisturbed.
				if (errors.Count == 0 && e.BytesTransferred >= Dropped) throw new IOException("line dropped");
			};
			run();
			return totals;
		}

		[Fact]
		public void UploadResumesFromThePartialRemoteFileAfterAFailedAttempt()
		{
			using (FtpServer server = new FtpServer())
			{
				byte[] data = FtpServer.Data(300000);
				string local = server.LocalFile(data);
				FailSafeTransfer transfer = new FailSafeTransfer("127.0.0.1", server.Port, FtpServer.User, FtpServer.Password);
				List<FailSafeTransferEventArgs> errors = new List<FailSafeTransferEventArgs>();
				List<long> totals = FailOnceThenRun(transfer, errors, () => transfer.Upload(local, "PendingUploads\\f.bin"));
				Assert.Equal(1, errors.Single().RetryNumber);
				Assert.Equal("line dropped", errors[0].Exception.Message);
				// The last total counts only the resumed attempt: 300000 - 65536 = 234464 bytes,
				// which holds only if the retry started at offset 65536 and not at 0.
				Assert.Equal(data.Length - Dropped, totals.Last());
				// The remote name was given with a backslash and is read back with '/'.
				Assert.Equal(data, File.ReadAllBytes(server.PathOf("PendingUploads/f.bin")));
			}
		}

		[Fact]
		public void DownloadResumesFromThePartialLocalFileAfterAFailedAttempt()
		{
			using (FtpServer server = new FtpServer())
			{
				byte[] data = FtpServer.Data(300000);
				File.WriteAllBytes(server.PathOf("debug.bin"), data);
				string local = Path.Combine(server.Root, "local.bin");
				FailSafeTransfer transfer = new FailSafeTransfer("127.0.0.1", server.Port, FtpServer.User, FtpServer.Password);
				List<FailSafeTransferEventArgs> errors = new List<FailSafeTransferEventArgs>();
				List<long> totals = FailOnceThenRun(transfer, errors, () => transfer.Download("debug.bin", local));
				Assert.Equal(1, errors.Single().RetryNumber);
				Assert.Equal(data.Length - Dropped, totals.Last());
				Assert.Equal(data, File.ReadAllBytes(local));
			}
		}

		[Fact]
		public void RetryLimitAndAbortEndTheTransferWithAnFtpException()
		{
			string local = "never-opened.bin"; // every attempt fails at connect, before the file is opened
			FailSafeTransfer transfer = new FailSafeTransfer("127.0.0.1", FtpServer.FreePort(), FtpServer.User, FtpServer.Password);
			List<int> retries = new List<int>();
			transfer.RetryCount = 2;
			transfer.RetryInterval = TimeSpan.FromMilliseconds(10);
			transfer.TransferError += (s, e) => retries.Add(e.RetryNumber);
			Assert.Contains("retry limit", Assert.Throws<FtpException>(() => transfer.Upload(local, "f.bin")).Message);
			Assert.Equal(new[] {1, 2}, retries);

			// With RetryCount 0, the attempts here go on until the handler added below calls Abort
			// at the third error, so exactly 1, 2 and 3 are recorded.
			transfer.RetryCount = 0;
			transfer.TransferError += (s, e) => { if (e.RetryNumber == 3) transfer.Abort(); };
			retries.Clear();
			Assert.Contains("aborted", Assert.Throws<FtpException>(() => transfer.Download("f.bin", local + ".copy")).Message);
			Assert.Equal(new[] {1, 2, 3}, retries);

			// An Abort while an attempt is transferring stops that attempt through its client.
			using (FtpServer server = new FtpServer())
			{
				FailSafeTransfer running = new FailSafeTransfer("127.0.0.1", server.Port, FtpServer.User, FtpServer.Password);
				// Aborts after exactly 65536 bytes of the 5000000-byte upload, while that attempt
				// is still moving data.
				running.DataTransferred += (s, e) => { if (e.BytesTransferred == Dropped) running.Abort(); };
				string big = server.LocalFile(FtpServer.Data(5000000));
				Assert.Contains("aborted", Assert.Throws<FtpException>(() => running.Upload(big, "PendingUploads\\big.bin")).Message);
			}
		}
	}
}
