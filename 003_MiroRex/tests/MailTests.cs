/*
 * End-to-end tests of the mail library's SmtpClient against the aiosmtpd-backed MailServer. Each
 * test starts its own server, configures a client or message, sends, and inspects what the server
 * recorded through Received. The class owns a temp folder for body files, session logs and
 * serialized files; it is made in the constructor and deleted in Dispose, and since xUnit builds a
 * new instance for each test, every test gets a fresh folder. Covered are addressing and headers,
 * attachments and file bodies, encryption, several messages per connection, asynchronous sends,
 * AUTH LOGIN, failover, multi-line replies, logging, SOAP persistence and address validation.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using Microsoft.Win32;
using MiroRex.Mail;
using Xunit;

namespace MiroRex.Tests
{
    public class MailTests : IDisposable
    {
        readonly string folder = Path.Combine(Path.GetTempPath(), "mirorex-files-" + Guid.NewGuid().ToString("N"));

        public MailTests()
        {
            Directory.CreateDirectory(folder);
        }

        public void Dispose()
        {
            Directory.Delete(folder, true);
        }

        /// <summary>
        /// Gives each client a fixed sender and recipient, and a body of "Body of " plus the
        /// subject, so tests only set what they check.
        /// </summary>
        static SmtpClient NewClient(MailServer server, string subject)
        {
            SmtpClient client = new SmtpClient("127.0.0.1", server.Port);
            client.FromAddress = "sender@example.com";
            client.ToAddress = "friend@example.com";
            client.Subject = subject;
            client.Body = "Body of " + subject;
            return client;
        }

        /// <summary>
        /// A bare message with no body, for the multi-message and async sends where only the
        /// subject is compared.
        /// </summary>
        static EmailMessage NewMessage(string subject)
        {
            EmailMessage message = new EmailMessage();
            message.FromAddress = "sender@example.com";
            message.ToAddress = "friend@example.com";
            message.Subject = subject;
            return message;
        }

        [Fact]
        public void Send_AsTheProgramDoes_DeliversHtmlWithoutAuthAfterHelo()
        {
            using (MailServer server = new MailServer())
            {
                // The program's order of calls (ComposeMailMessageForm): credentials without extended mode.
                SmtpClient client = new SmtpClient("127.0.0.1", server.Port);
                client.UserName = "user";
                client.Password = "secret";
                client.BodyFormat = BodyFormat.Html;
                client.Subject = "Invoice";
                client.FromAddress = "sender@example.com";
                client.Body = "<html><body><p>Hello</p></body></html>";
                client.ToAddress = "friend@example.com";
                client.Send();

                Received message = server.Messages().Single();
                Assert.Equal("sender@example.com", message.From);
                Assert.Equal(new[] { "friend@example.com" }, message.Rcpt);
                Assert.False(message.Auth);
                Assert.Equal(new[] { "Invoice" }, message.Header("Subject"));
                Assert.Equal("text/html", message.Parts[0].ContentType);
                // StartsWith rather than Equal, so a line break added after the body does not fail
                // the check.
                Assert.StartsWith("<html><body><p>Hello</p></body></html>", message.Parts[0].Text);
            }
        }

        [Fact]
        public void Send_AddressesPriorityReceiptHeadersAndDotLines()
        {
            using (MailServer server = new MailServer())
            {
                // A non-ASCII subject, which the test expects as a UTF-8 base64 encoded-word
                // header.
                SmtpClient client = NewClient(server, "Größe");
                client.FromName = "Sender";
                client.ToName = "Friend";
                client.Recipients.Add("extra@example.com", "Extra");
                client.CcAddresses.Add("cc@example.com");
                client.BccAddresses.Add("bcc@example.com");
                // On the wire SMTP doubles a line's leading dot; the server removes it again, so
                // the part must still read ".dotline".
                client.Body = "first line\r\n.dotline\r\nlast";
                client.Priority = MessagePriority.High;
                client.RequestReturnReceipt = true;
                client.Headers.Add("X-Order", "42");
                // The value holds a CRLF followed by text shaped like a header; the test expects
                // no header of that name to reach the server.
                client.Headers.Add("X-Note", "one\r\nX-Injected: yes");
                client.Send();

                Received message = server.Messages().Single();
                // Envelope order as expected: To, the extra recipients, Bcc, then Cc. Bcc appears
                // here but nowhere in the raw message text.
                Assert.Equal(new[] { "friend@example.com", "extra@example.com", "bcc@example.com", "cc@example.com" }, message.Rcpt);
                Assert.Equal(new[] { "\"Friend\" <friend@example.com>", "\"Extra\" <extra@example.com>" }, message.Header("To"));
                Assert.Equal(new[] { "<cc@example.com>" }, message.Header("CC"));
                Assert.DoesNotContain("bcc@", message.Raw);
                Assert.Equal(new[] { "=?utf-8?B?" + Convert.ToBase64String(Encoding.UTF8.GetBytes("Größe")) + "?=" }, message.Header("Subject"));
                // High priority is expected as X-Priority 2.
                Assert.Equal(new[] { "2" }, message.Header("X-Priority"));
                Assert.Equal(new[] { "Sender <sender@example.com>" }, message.Header("Return-Receipt-To"));
                Assert.Equal(new[] { "42" }, message.Header("X-Order"));
                Assert.Empty(message.Header("X-Injected"));
                // The header block ends with a blank line; a body line starting with a dot keeps it.
                Assert.Contains("\r\n\r\nThis is a multi-part message in MIME format.", message.Raw);
                Assert.Equal("text/plain", message.Parts.Single().ContentType);
                Assert.StartsWith("first line\n.dotline\nlast", message.Parts[0].Text);
            }
        }

        [Fact]
        public void Send_AttachmentsWithRegistryMimeType_AndBase64BodyFromFile()
        {
            string bodyFile = Path.Combine(folder, "body.txt");
            // UTF8Encoding(false) writes no byte order mark, so the decoded body compares equal
            // without a leading U+FEFF.
            File.WriteAllText(bodyFile, "Body from a file ü", new UTF8Encoding(false));
            string dataFile = Path.Combine(folder, "data.mrxtest");
            // Holds every byte value from 0 to 255, so any byte changed by the transfer encoding
            // shows up.
            byte[] data = Enumerable.Range(0, 256).Select(i => (byte)i).ToArray();
            File.WriteAllBytes(dataFile, data);
            // Registers a Content Type for the test extension, which the client is expected to
            // read for the attachment's MIME type; the finally block deletes the key even when the
            // test fails.
            using (RegistryKey key = Registry.ClassesRoot.CreateSubKey(".mrxtest"))
                key.SetValue("Content Type", "application/x-mirorex-test");
            try
            {
                using (MailServer server = new MailServer())
                {
                    SmtpClient client = NewClient(server, "Files");
                    client.BodyType = BodyType.File;
                    client.Body = bodyFile;
                    client.BodyTransferEncoding = BodyTransferEncoding.Base64;
                    client.Attachments.Add(dataFile);
                    // An in-memory attachment whose name has no registered type is expected as
                    // application/octet-stream.
                    client.Attachments.Add("notes.bin", new byte[] { 1, 2, 3 });
                    client.Send();

                    List<Part> parts = server.Messages().Single().Parts;
                    Assert.Equal(3, parts.Count);
                    Assert.Equal("Body from a file ü", parts[0].Text);
                    Assert.Equal(new[] { "application/x-mirorex-test", "data.mrxtest" }, new[] { parts[1].ContentType, parts[1].FileName });
                    Assert.Equal(data, parts[1].Data);
                    Assert.Equal(new[] { "application/octet-stream", "notes.bin" }, new[] { parts[2].ContentType, parts[2].FileName });
                    Assert.Equal(new byte[] { 1, 2, 3 }, parts[2].Data);
                }
            }
            finally
            {
                Registry.ClassesRoot.DeleteSubKeyTree(".mrxtest");
            }
        }

        [Fact]
        public void Send_EncryptedBody_DecryptsWithTheKey()
        {
            using (MailServer server = new MailServer())
            {
                SmtpClient client = NewClient(server, "Secret");
                client.Body = "top secret";
                client.EncryptMessage = true;
                client.EncryptionKey = "key12345";
                client.Send();

                byte[] cipher = server.Messages().Single().Parts[0].Data;
                // Encoding.Unicode turns the eight-character key into 16 bytes, a valid AES key
                // size; the decrypted bytes must be the UTF-8 body text.
                using (ICryptoTransform decryptor = new RijndaelManaged().CreateDecryptor(Encoding.Unicode.GetBytes("key12345"), new byte[16]))
                    Assert.Equal("top secret", Encoding.UTF8.GetString(decryptor.TransformFinalBlock(cipher, 0, cipher.Length)));
            }
        }

        [Fact]
        public void SendSeveral_OverOneConnection_TakesAnyMessageType()
        {
            using (MailServer server = new MailServer())
            {
                // This client has no host and only carries a message, showing that Send accepts
                // both EmailMessage and SmtpClient items.
                SmtpClient second = new SmtpClient();
                second.FromAddress = "other@example.com";
                second.ToAddress = "friend@example.com";
                second.Subject = "two";
                new SmtpClient("127.0.0.1", server.Port).Send(NewMessage("one"), second);

                Received[] messages = server.Messages();
                Assert.Equal(new[] { "one", "two" }, messages.Select(m => m.Header("Subject").Single()));
                Assert.Equal("other@example.com", messages[1].From);
                // An equal peer port means both messages came over one TCP connection.
                Assert.Equal(messages[0].Peer, messages[1].Peer);
            }
        }

        [Fact]
        public void BeginSend_And_BeginSendAll_DeliverAndReportErrorsAtEnd()
        {
            using (MailServer server = new MailServer())
            {
                SmtpClient client = NewClient(server, "async one");
                ManualResetEvent called = new ManualResetEvent(false);
                object state = null;
                // The callback records its AsyncState; it is waited for separately rather than
                // assumed to have run when EndSend returns.
                IAsyncResult result = client.BeginSend(r => { state = r.AsyncState; called.Set(); }, "state");
                client.EndSend(result);
                Assert.True(called.WaitOne(10000));
                Assert.Equal("state", state);

                SmtpClient all = new SmtpClient("127.0.0.1", server.Port);
                all.EndSendAll(all.BeginSendAll(NewMessage("all one"), NewMessage("all two")));
                Assert.Equal(new[] { "async one", "all one", "all two" }, server.Messages().Select(m => m.Header("Subject").Single()));

                // A begun send sends the message it was begun with, though the client's message is
                // replaced, as the next BeginSend does, before the worker reads it.
                SmtpClient shared = new SmtpClient("127.0.0.1", server.Port);
                IAsyncResult first = shared.BeginSend(NewMessage("first"));
                shared.EmailMessage = NewMessage("second");
                shared.EndSend(first);
                Assert.Equal(new[] { "first" }, server.Messages().Last().Header("Subject"));

                SmtpClient refused = new SmtpClient("127.0.0.1", MailServer.ClosedPort());
                // With no retries and a closed port, the connection failure must surface at
                // EndSend.
                refused.Retries = 0;
                refused.FromAddress = "sender@example.com";
                Assert.Throws<SmtpClientConnectionException>(() => refused.EndSend(refused.BeginSend()));
            }
        }

        [Fact]
        public void AuthLogin_InExtendedMode_SucceedsOrReportsRejection()
        {
            using (MailServer server = new MailServer())
            {
                SmtpClient client = NewClient(server, "Authenticated");
                // Extended mode lets the client authenticate, and the server marks the session as
                // authenticated.
                client.ExtendedMode = true;
                client.UserName = "user";
                client.Password = "secret";
                client.Send();
                Assert.True(server.Messages().Single().Auth);

                SmtpClient wrong = NewClient(server, "Wrong");
                wrong.ExtendedMode = true;
                wrong.UserName = "user";
                wrong.Password = "guess";
                // The server's 535 reply becomes the exception text; the message count stays at
                // one, so nothing was delivered.
                Assert.StartsWith("535", Assert.Throws<SmtpClientException>(() => wrong.Send()).Message);
                Assert.Single(server.Messages());

                // The Password setter of SmtpServer rejects null.
                Assert.Throws<ArgumentNullException>(() => new SmtpServer("127.0.0.1", server.Port).Password = null);
            }
        }

        [Fact]
        public void Connect_FailsOverToTheNextServer_OrReportsRefusal()
        {
            using (MailServer server = new MailServer())
            {
                // The first server is a closed port; with one retry and a live second server
                // added, the send must fail over and deliver.
                SmtpClient client = new SmtpClient("127.0.0.1", MailServer.ClosedPort());
                client.Retries = 1;
                client.SmtpServers.Add("127.0.0.1", server.Port);
                client.FromAddress = "sender@example.com";
                client.ToAddress = "friend@example.com";
                client.Send();
                Assert.Single(server.Messages());

                // With only a closed port and no retries, no server is left, so a connection
                // exception is expected.
                SmtpClient refused = new SmtpClient("127.0.0.1", MailServer.ClosedPort());
                refused.Retries = 0;
                refused.FromAddress = "sender@example.com";
                refused.ToAddress = "friend@example.com";
                Assert.Throws<SmtpClientConnectionException>(() => refused.Send());
            }
        }

        [Fact]
        public void Protocol_MultilineGreetingAndOneLineEhlo_AndQuitKeepsTheRealError()
        {
            using (MailServer server = new MailServer(true))
            {
                SmtpClient client = NewClient(server, "Greeting");
                client.ExtendedMode = true;
                client.InitialMultilineResponse = true;
                // If the client waited for another greeting line, it would sit out the 3-second
                // receive timeout; finishing under 2.5 seconds shows it read exactly the two
                // lines.
                client.ReceiveTimeout = 3000;
                Stopwatch watch = Stopwatch.StartNew();
                client.Send();
                Assert.True(watch.ElapsedMilliseconds < 2500);
                Assert.Single(server.Messages());

                // Without the flag the greeting's last line is read as the HELO reply; QUIT then
                // reads the stale HELO reply, which must not hide that error or keep the log open.
                string log = Path.Combine(folder, "session.log");
                SmtpClient unaware = NewClient(server, "Unaware");
                unaware.ReceiveTimeout = 3000;
                unaware.LogToFileName = log;
                // The greeting's "220 " line was taken as the HELO reply, and that text must be
                // the error that surfaces.
                Assert.StartsWith("220 ", Assert.Throws<SmtpClientException>(() => unaware.Send()).Message);
                // Opening with FileShare.None fails if the client still holds the log open after
                // the failed send.
                using (File.Open(log, FileMode.Open, FileAccess.ReadWrite, FileShare.None)) { }
            }
        }

        /// <summary>
        /// Records "start", "end" and each written line in call order, so a test can compare it
        /// with the log file.
        /// </summary>
        sealed class Recorder : ILogger
        {
            public readonly List<string> Events = new List<string>();
            public void StartLogging() { Events.Add("start"); }
            public void EndLogging() { Events.Add("end"); }
            public void WriteLog(string line) { Events.Add(line); }
        }

        [Fact]
        public void SessionLog_WritesFileAndNotifiesLoggers_HidingThePassword()
        {
            using (MailServer server = new MailServer())
            {
                string log = Path.Combine(folder, "session.log");
                SmtpClient client = NewClient(server, "Logged");
                client.ExtendedMode = true;
                client.UserName = "user";
                client.Password = "secret";
                client.LogToFileName = log;
                Recorder recorder = new Recorder();
                client.Logger.RegisterLogger(recorder);
                client.Send();

                string[] lines = File.ReadAllLines(log);
                // Log lines end with the command or reply text and a "<CRLF>" marker; the password
                // line is written as "<hidden>", and its base64 form must not appear anywhere in
                // the file.
                Assert.Contains(lines, l => l.EndsWith("Sent: MAIL FROM:<sender@example.com><CRLF>"));
                Assert.Contains(lines, l => l.EndsWith("Received: 235 2.7.0 Authentication successful<CRLF>"));
                Assert.Contains(lines, l => l.EndsWith("Sent: <hidden><CRLF>"));
                Assert.DoesNotContain(Convert.ToBase64String(Encoding.ASCII.GetBytes("secret")), File.ReadAllText(log));
                // The registered logger must see "start", exactly the file's lines in order, then
                // "end".
                Assert.Equal(new[] { "start" }.Concat(lines).Concat(new[] { "end" }), recorder.Events);

                // A log opened again, or while open, still notifies its loggers.
                Log reused = new Log(Path.Combine(folder, "reused.log"));
                Recorder again = new Recorder();
                reused.RegisterLogger(again);
                // Calls the non-public OpenWrite and Close by reflection. The second OpenWrite in
                // a row comes while the log is open and is expected to give "end" then "start",
                // hence three start/end pairs.
                foreach (string name in new[] { "OpenWrite", "Close", "OpenWrite", "OpenWrite", "Close" })
                    typeof(Log).GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(reused, null);
                Assert.Equal(new[] { "start", "end", "start", "end", "start", "end" }, again.Events);

                SmtpClient quiet = NewClient(server, "Unlogged");
                // An empty log file name turns logging off, and the send must still deliver.
                quiet.LogToFileName = "";
                quiet.Send();
                Assert.Equal(2, server.Messages().Length);
            }
        }

        [Fact]
        public void Persistence_SoapRoundTripsAndDeepCopiesStillSend()
        {
            using (MailServer server = new MailServer())
            {
                string log = Path.Combine(folder, "copies.log");
                SmtpClient client = NewClient(server, "Saved");
                client.LogToFileName = log;
                client.Headers.Add("X-Kept", "yes");
                client.Attachments.Add("a.bin", new byte[] { 1, 2, 3 });

                string file = Path.Combine(folder, "client.soap");
                client.SerializeSmtpClient(file);
                // The client is restored from a file, while the message and connection settings
                // round-trip through the values the Serialize methods return.
                ISmtpClient restored = client.DeserializeSmtpClient(file, false);
                IEmailMessage message = client.DeserializeEmailMessage(client.SerializeEmailMessage(), true);
                IConnectionArgs args = client.DeserializeConnectionArgs(client.SerializeConnectionArgs(), true);
                Assert.Equal(new object[] { "Saved", "yes", server.Port, log },
                    new object[] { message.Subject, message.Headers[0].Value, args.Port, args.LogToFileName });

                restored.Send();
                // The restored client, a synchronized wrapper and a clone each send once, and each
                // result must keep the subject, the custom header and the attachment, which comes
                // after the body part.
                SmtpClient.Synchronized(client, true).Send();
                ((ISmtpClient)client.Clone()).Send();

                Received[] messages = server.Messages();
                Assert.Equal(3, messages.Length);
                foreach (Received received in messages)
                {
                    Assert.Equal(new[] { "Saved" }, received.Header("Subject"));
                    Assert.Equal(new[] { "yes" }, received.Header("X-Kept"));
                    Assert.Equal(new byte[] { 1, 2, 3 }, received.Parts[1].Data);
                }
                // Three QUIT lines in one file mean all three sends wrote to the same log and each
                // kept the lines already there.
                Assert.Equal(3, File.ReadAllLines(log).Count(l => l.Contains("Sent: QUIT")));

                // A file holding any other type is refused, not built.
                string other = Path.Combine(folder, "other.soap");
                using (FileStream stream = File.Create(other))
                    new SoapFormatter().Serialize(stream, new StringCollection());
                Assert.Throws<SerializationException>(() => client.DeserializeSmtpClient(other, false));
            }
        }

        [Fact]
        public void Send_RejectedRecipientOrMissingSender_ThrowsAndDeliversNothing()
        {
            using (MailServer server = new MailServer())
            {
                SmtpClient client = NewClient(server, "Rejected");
                client.CcAddresses.Add("reject@example.com");
                // The server's 550 for the Cc recipient becomes the exception text; the final
                // empty check shows this message was not delivered.
                Assert.StartsWith("550", Assert.Throws<SmtpClientException>(() => client.Send()).Message);

                SmtpClient anonymous = NewClient(server, "Anonymous");
                anonymous.FromAddress = string.Empty;
                // An empty sender fails before anything is delivered, with this exact message.
                Assert.Equal("From address is missing.", Assert.Throws<SmtpClientException>(() => anonymous.Send()).Message);
                Assert.Empty(server.Messages());
            }
        }

        [Fact]
        public void EmailAddress_AcceptsValidAndRejectsInvalidAddresses()
        {
            foreach (string good in new[] { "a.b-c_d@mail.example.com", "x@example.org", "x@[10.0.0.1]" })
                Assert.Equal(good, new EmailAddress(good).Address);
            // In order: no '@', a domain without a dot, two '@', a space, a one-letter top-level
            // domain, and an empty string.
            foreach (string bad in new[] { "plain", "no@tld", "two@@example.com", "sp ace@example.com", "a@b.c", "" })
                Assert.Throws<SmtpClientException>(() => new EmailAddress(bad));

            EmailAddressCollection list = new EmailAddressCollection();
            // The address is checked before it is stored, so the failed Add leaves the list empty.
            Assert.Throws<SmtpClientException>(() => list.Add("bad address", "Bad"));
            Assert.Empty(list);
        }
    }
}
