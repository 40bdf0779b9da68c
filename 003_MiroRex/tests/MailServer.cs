/*
 * Runs a throwaway SMTP server for the mail tests. An embedded Python script using aiosmtpd is
 * written to a new temp folder and started with python3, and it prints the port it bound on
 * standard output, which the constructor reads. The script saves each accepted message in the same
 * folder as a numbered .msg file of tagged lines, and Messages parses those files into Received
 * and Part objects. Dispose closes the child's standard input, which the script turns into a loop
 * stop, and then deletes the folder with everything in it.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;

namespace MiroRex.Tests
{
    /// <summary>
    /// Debian's aiosmtpd on a free loopback port, with a handler that writes what each message
    /// brought (envelope, headers, decoded MIME parts) to a file. Recipients starting with
    /// "reject" get 550; user "user" / password "secret" pass AUTH LOGIN. With multiline set the
    /// greeting spans two lines and EHLO gets the one-line reply "250 tiny".
    /// </summary>
    sealed class MailServer : IDisposable
    {
        /// <summary>
        /// Binds to port 0 so the system picks a free port. Each message is written to a .tmp file
        /// and then renamed, so Messages never reads a half-written file; names are zero-padded to
        /// three digits, so name order matches arrival order. A PART line carries the content type,
        /// the file name, the decoded payload in base64 and the payload as sent in base64,
        /// separated by '|'. The loop also stops by itself after 120 seconds.
        /// </summary>
        const string Script = @"
import asyncio, base64, email, os, sys, threading
from aiosmtpd.smtp import SMTP, AuthResult, LoginPassword
out, multi = sys.argv[1], sys.argv[2] == 'multi'
count = [0]
def b64(data): return base64.b64encode(data or b'').decode()
class Handler:
    async def handle_EHLO(self, server, session, envelope, hostname, responses):
        session.host_name = hostname
        return ['250 tiny'] if multi else responses
    async def handle_RCPT(self, server, session, envelope, address, rcpt_options):
        if address.startswith('reject'):
            return '550 5.1.1 <%s>: mailbox unavailable' % address
        envelope.rcpt_tos.append(address)
        return '250 OK'
    async def handle_DATA(self, server, session, envelope):
        msg = email.message_from_bytes(envelope.content)
        lines = ['FROM ' + envelope.mail_from, 'RCPT ' + ' '.join(envelope.rcpt_tos),
                 'AUTH %s' % bool(session.authenticated), 'PEER %s' % session.peer[1], 'RAW ' + b64(envelope.content)]
        lines += ['H %s: %s' % (k, v) for k, v in msg.items()]
        for part in msg.walk():
            if not part.is_multipart():
                lines.append('PART %s|%s|%s|%s' % (part.get_content_type(), part.get_filename() or '',
                             b64(part.get_payload(decode=True)), b64(part.get_payload().encode())))
        count[0] += 1
        path = os.path.join(out, '%03d.msg' % count[0])
        with open(path + '.tmp', 'w') as f: f.write('\n'.join(lines) + '\n')
        os.rename(path + '.tmp', path)
        return '250 OK'
class Server(SMTP):
    async def push(self, status):
        if multi and status.startswith('220 ') and not getattr(self, 'greeted', False):
            self.greeted = True
            await super().push('220-first line')
        await super().push(status)
def authenticate(server, session, envelope, mechanism, data):
    return AuthResult(success=data == LoginPassword(b'user', b'secret'), handled=False)
loop = asyncio.new_event_loop()
server = loop.run_until_complete(loop.create_server(
    lambda: Server(Handler(), authenticator=authenticate, auth_require_tls=False), '127.0.0.1', 0))
print(server.sockets[0].getsockname()[1], flush=True)
threading.Thread(target=lambda: (sys.stdin.read(), loop.call_soon_threadsafe(loop.stop)), daemon=True).start()
loop.call_later(120, loop.stop)
loop.run_forever()
";
        readonly Process process;
        /// <summary>
        /// Guid format "N" gives 32 hex digits without hyphens, so each server gets its own folder.
        /// </summary>
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "mirorex-" + Guid.NewGuid().ToString("N"));
        public readonly int Port;

        public MailServer(bool multiline = false)
        {
            Directory.CreateDirectory(Folder);
            string script = Path.Combine(Folder, "server.py");
            File.WriteAllText(script, Script);
            // Script path and folder are quoted so paths with spaces stay single arguments; the
            // third argument is compared with 'multi' in the script. Standard output is redirected
            // to read the port, and standard input so Dispose can signal a stop.
            process = Process.Start(new ProcessStartInfo("/usr/bin/python3",
                string.Format("\"{0}\" \"{1}\" {2}", script, Folder, multiline ? "multi" : "plain"))
            {
                UseShellExecute = false,
                RedirectStandardInput = true,
                RedirectStandardOutput = true
            });
            // ReadLine runs on a task so a server that never starts is bounded by a 20-second
            // wait; a null result means the process ended without printing. Either way Dispose
            // removes the process and folder before the exception.
            Task<string> line = Task.Run(() => process.StandardOutput.ReadLine());
            if (!line.Wait(20000) || line.Result == null)
            {
                Dispose();
                throw new InvalidOperationException("aiosmtpd did not start");
            }
            Port = int.Parse(line.Result);
        }

        /// <summary>The messages received so far, in order.</summary>
        public Received[] Messages()
        {
            // Ordinal name order is arrival order thanks to the zero-padded numbers, for up to 999
            // messages.
            return Directory.GetFiles(Folder, "*.msg").OrderBy(f => f)
                .Select(f => new Received(File.ReadAllLines(f))).ToArray();
        }

        /// <summary>A loopback port where nothing listens.</summary>
        public static int ClosedPort()
        {
            // Binding port 0 and stopping at once yields a port that was free a moment ago and now
            // has no listener, so connects to it are refused.
            TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        public void Dispose()
        {
            try
            {
                // Closing stdin ends the script's blocking read, which stops its event loop; after
                // 5 seconds the process is killed. The finally block disposes and deletes the
                // folder even if Kill throws.
                process.StandardInput.Close();
                if (!process.WaitForExit(5000))
                    process.Kill();
            }
            finally
            {
                process.Dispose();
                Directory.Delete(Folder, true);
            }
        }
    }

    /// <summary>
    /// Data holds the decoded payload and Raw the payload text as transmitted; Text decodes Data as
    /// UTF-8 and turns CRLF into LF, so tests can compare with "\n" line breaks.
    /// </summary>
    sealed class Part
    {
        public string ContentType, FileName, Raw;
        public byte[] Data;
        public string Text { get { return Encoding.UTF8.GetString(Data).Replace("\r\n", "\n"); } }
    }

    sealed class Received
    {
        public string From, Raw;
        public string[] Rcpt;
        public bool Auth;
        public int Peer;
        public List<string> Headers = new List<string>();
        public List<Part> Parts = new List<Part>();

        public Received(string[] lines)
        {
            foreach (string line in lines)
            {
                // Everything after the first space, e.g. "H Subject: Invoice" gives "Subject:
                // Invoice"; a line without a space would give the whole line, since IndexOf
                // returns -1.
                string value = line.Substring(line.IndexOf(' ') + 1);
                if (line.StartsWith("FROM ")) From = value;
                else if (line.StartsWith("RCPT ")) Rcpt = value.Split(' ');
                else if (line.StartsWith("AUTH ")) Auth = value == "True";
                else if (line.StartsWith("PEER ")) Peer = int.Parse(value);
                else if (line.StartsWith("RAW ")) Raw = Encoding.UTF8.GetString(Convert.FromBase64String(value));
                else if (line.StartsWith("H ")) Headers.Add(value);
                else if (line.StartsWith("PART "))
                {
                    // The four PART fields in order: content type, file name, decoded payload,
                    // payload as sent.
                    string[] f = value.Split('|');
                    Parts.Add(new Part { ContentType = f[0], FileName = f[1], Data = Convert.FromBase64String(f[2]),
                        Raw = Encoding.UTF8.GetString(Convert.FromBase64String(f[3])) });
                }
            }
        }

        /// <summary>The values of every header with this name.</summary>
        public string[] Header(string name)
        {
            // Matches the name without regard to case, followed by ": ", and strips name length
            // plus two, so "Subject: Invoice" gives "Invoice"; repeated headers each add a value.
            return Headers.Where(h => h.StartsWith(name + ": ", StringComparison.OrdinalIgnoreCase))
                .Select(h => h.Substring(name.Length + 2)).ToArray();
        }
    }
}
