// Stand-in for the mail SOAP web service the program talks to (proxy WelreLix.wsEmail.DORLAZAWebService,
// namespace http://tempuri.org/) and for the error-report mail service (WelreLix.BriravelEmail, Send).
// A small HTTP/1.1 server on 127.0.0.1 that keeps accounts, users, messages, attachments and folders in memory,
// seeded from seed.xml. It also acts as the HTTP proxy the program is pointed at (http_proxy): it answers
// GET http://www.google.com/... (the connectivity check) and serves GET /PendingUploads/<name> from the FTP root.
// Usage: mono MailService.exe [port=8085 (0 = any free port)] [ftpRoot=.] [seedFile=seed.xml beside the exe]
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Xml;

namespace MailService
{
	public class Account
	{
		public Dictionary<string, string> Fields = new Dictionary<string, string>();
		public List<User> Users = new List<User>();
		public string this[string name] { get { string v; return Fields.TryGetValue(name, out v) ? v : ""; } }
	}

	public class User
	{
		public string Name, Password, FullName;
		public int Type, Status;
	}

	public class Server
	{
		const string Tempuri = "http://tempuri.org/";
		const string Xsi = "http://www.w3.org/2001/XMLSchema-instance";
		// The message store: one row per recipient. Columns 0-25 are the layout the client reads (GetMail/Unread);
		// column 8, unread by the client, holds the master message id of the attachments; column 26 the account.
		const string MailColumns = "#msgID,fromUser,toUser,#sendType,#status,subject,message,msgDate,#masterMsgID,headerA,headerB,headerC,"
			+ "#int128,str128Key,#readOnceA,#readOnceB,#readOnceC,#filesAttached,#uploadComplete,#viewOnce,#postDestruct,#noForward,"
			+ "headerARTF,headerBRTF,headerCRTF,#adWarning,acct";

		readonly object sync = new object();
		readonly string root;
		readonly TcpListener listener;
		readonly List<Account> accounts = new List<Account>();
		readonly DataTable messages = NewTable("Messages", MailColumns);
		readonly Dictionary<int, List<string>> files = new Dictionary<int, List<string>>();
		readonly Dictionary<string, DataTable> folders = new Dictionary<string, DataTable>();
		string version, terror;
		int debugSize, nextId = 1;

		public int Port { get { return ((IPEndPoint)listener.LocalEndpoint).Port; } }

		public Server(int port, string ftpRoot, string seedFile)
		{
			root = Path.GetFullPath(ftpRoot);
			var seed = new XmlDocument();
			seed.Load(seedFile);
			var config = (XmlElement)seed.SelectSingleNode("/seed/config");
			version = config.GetAttribute("version");
			terror = config.GetAttribute("terror");
			int.TryParse(config.GetAttribute("debugFileSize"), out debugSize);
			foreach (XmlElement a in seed.SelectNodes("/seed/account"))
			{
				var acct = new Account();
				foreach (XmlAttribute at in a.Attributes) acct.Fields[at.Name] = at.Value;
				foreach (XmlElement u in a.SelectNodes("user"))
					acct.Users.Add(new User { Name = u.GetAttribute("name"), Password = u.GetAttribute("password"), FullName = u.GetAttribute("fullName"),
						Type = int.Parse(u.GetAttribute("type")), Status = int.Parse(u.GetAttribute("status")) });
				accounts.Add(acct);
			}
			listener = new TcpListener(IPAddress.Loopback, port);
		}

		public void Start()
		{
			listener.Start();
			var t = new Thread(() =>
			{
				while (true)
				{
					TcpClient c;
					try { c = listener.AcceptTcpClient(); } catch { return; }
					ThreadPool.QueueUserWorkItem(_ => Handle(c));
				}
			});
			t.IsBackground = true;
			t.Start();
		}

		public void Stop() { listener.Stop(); }

		static int Main(string[] args)
		{
			int port = args.Length > 0 ? int.Parse(args[0]) : 8085;
			string ftpRoot = args.Length > 1 ? args[1] : ".";
			string seed = args.Length > 2 ? args[2] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml");
			var server = new Server(port, ftpRoot, seed);
			server.Start();
			Console.WriteLine("MailService listening on http://127.0.0.1:" + server.Port + "/ (root " + server.root + ")");
			Thread.Sleep(Timeout.Infinite);
			return 0;
		}

		#region HTTP

		void Handle(TcpClient client)
		{
			try
			{
				using (client)
				using (var s = client.GetStream())
				{
					var head = new StringBuilder();
					int b;
					while ((b = s.ReadByte()) >= 0)
					{
						head.Append((char)b);
						if (head.Length >= 4 && head.ToString(head.Length - 4, 4) == "\r\n\r\n") break;
					}
					var lines = head.ToString().Split(new[] { "\r\n" }, StringSplitOptions.None);
					var first = lines[0].Split(' ');
					if (first.Length < 2) return;
					var headers = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
					foreach (var l in lines.Skip(1))
					{
						int i = l.IndexOf(':');
						if (i > 0) headers[l.Substring(0, i).Trim()] = l.Substring(i + 1).Trim();
					}
					string v;
					if (headers.TryGetValue("Expect", out v) && v.ToLower().Contains("100-continue"))
						Write(s, "HTTP/1.1 100 Continue\r\n\r\n");
					// Only a body sized by Content-Length is read. HTTP/1.1 servers must also
					// accept a chunked request body, but this one reads no body at all without
					// that header.
					var body = new byte[headers.TryGetValue("Content-Length", out v) ? int.Parse(v) : 0];
					for (int n = 0, r; n < body.Length; n += r)
						if ((r = s.Read(body, n, body.Length - n)) <= 0) break;

					string method = first[0], target = first[1], host;
					headers.TryGetValue("Host", out host);
					if (target.StartsWith("http://", StringComparison.OrdinalIgnoreCase))
					{
						var uri = new Uri(target);
						host = uri.Host;
						target = uri.AbsolutePath;
					}
					else if (target.IndexOf('?') >= 0) target = target.Substring(0, target.IndexOf('?'));
					host = (host ?? "").Split(':')[0].ToLower();

					if (method == "POST")
					{
						int status;
						byte[] xml = Soap(body, out status);
						Respond(s, status, "text/xml; charset=utf-8", xml);
					}
					else if (method == "GET" && target.StartsWith("/PendingUploads/", StringComparison.OrdinalIgnoreCase))
					{
						string path = Upload(Uri.UnescapeDataString(target.Substring("/PendingUploads/".Length)));
						if (path != null) Respond(s, 200, "application/octet-stream", File.ReadAllBytes(path));
						else Respond(s, 404, "text/plain", Encoding.ASCII.GetBytes("not found"));
					}
					else if (method == "GET" && host == "www.google.com")
						Respond(s, 200, "text/html", Encoding.ASCII.GetBytes("<html><body>connected</body></html>"));
					else
						Respond(s, 404, "text/plain", Encoding.ASCII.GetBytes("not found"));
				}
			}
			catch (Exception ex)
			{
				Console.Error.WriteLine(ex);
			}
		}

		static void Write(Stream s, string text)
		{
			var b = Encoding.ASCII.GetBytes(text);
			s.Write(b, 0, b.Length);
		}

		static void Respond(Stream s, int status, string type, byte[] body)
		{
			string reason = status == 200 ? "OK" : status == 404 ? "Not Found" : "Internal Server Error";
			Write(s, "HTTP/1.1 " + status + " " + reason + "\r\nContent-Type: " + type + "\r\nContent-Length: " + body.Length
				+ "\r\nConnection: close\r\n\r\n");
			s.Write(body, 0, body.Length);
			s.Flush();
		}

		// A file the program uploaded by FTP to "PendingUploads\<name>": in the folder, or named with the backslash.
		string Upload(string name)
		{
			if (name.IndexOfAny(new[] { '/', '\\' }) >= 0 || name.StartsWith("..")) return null;
			foreach (var p in new[] { Path.Combine(root, "PendingUploads", name), Path.Combine(root, "PendingUploads\\" + name) })
				if (File.Exists(p)) return p;
			return null;
		}

		#endregion

		#region SOAP

		byte[] Soap(byte[] body, out int status)
		{
			var ms = new MemoryStream();
			var w = XmlWriter.Create(ms, new XmlWriterSettings { Encoding = new UTF8Encoding(false) });
			w.WriteStartDocument();
			w.WriteStartElement("soap", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/");
			w.WriteAttributeString("xmlns", "xsi", null, Xsi);
			w.WriteAttributeString("xmlns", "xsd", null, "http://www.w3.org/2001/XMLSchema");
			w.WriteStartElement("soap", "Body", null);
			try
			{
				var doc = new XmlDocument();
				doc.Load(new MemoryStream(body));
				var req = doc.DocumentElement.ChildNodes.OfType<XmlElement>().First(e => e.LocalName == "Body").ChildNodes.OfType<XmlElement>().First();
				object result;
				lock (sync) result = Call(req.LocalName, req);
				w.WriteStartElement(req.LocalName + "Response", req.NamespaceURI);
				w.WriteStartElement(req.LocalName + "Result");
				if (req.LocalName == "AssignAttachment") w.WriteAttributeString("xsi", "type", Xsi, "xsd:boolean");
				if (result is bool) w.WriteString((bool)result ? "true" : "false");
				else if (result is string[]) foreach (var f in (string[])result) w.WriteElementString("string", f);
				else if (result is DataSet)
				{
					((DataSet)result).WriteXmlSchema(w);
					((DataSet)result).WriteXml(w, XmlWriteMode.DiffGram);
				}
				else w.WriteString(Convert.ToString(result));
				w.WriteEndElement();
				w.WriteEndElement();
				status = 200;
			}
			catch (Exception ex)
			{
				Console.Error.WriteLine(ex.Message);
				w.WriteStartElement("soap", "Fault", null);
				w.WriteElementString("faultcode", "soap:Server");
				w.WriteElementString("faultstring", ex.Message);
				w.WriteEndElement();
				status = 500;
			}
			w.WriteEndElement();
			w.WriteEndElement();
			w.Flush();
			return ms.ToArray();
		}

		static string S(XmlElement e, string name)
		{
			var c = e.ChildNodes.OfType<XmlElement>().FirstOrDefault(x => x.LocalName == name);
			return c == null ? null : c.InnerText;
		}

		static int I(XmlElement e, string name)
		{
			int v;
			int.TryParse(S(e, name), out v);
			return v;
		}

		static XmlElement E(XmlElement e, string name)
		{
			return e.ChildNodes.OfType<XmlElement>().FirstOrDefault(x => x.LocalName == name) ?? e.OwnerDocument.CreateElement(name);
		}

		object Call(string method, XmlElement q)
		{
			switch (method)
			{
				case "VerifyLogin":
					{
						var u = FindUser(S(q, "strAcct"), S(q, "strUser"));
						return u != null && u.Password == S(q, "strPassword");
					}
				case "ChangePassword":
					{
						var u = FindUser(S(q, "strAcct"), S(q, "strUser"));
						if (u == null || u.Password != S(q, "strpassword") || string.IsNullOrEmpty(S(q, "strNewPassword"))) return false;
						u.Password = S(q, "strNewPassword");
						return true;
					}
				case "GetVersion":
					return version;
				case "RetrieveTerrorAlert":
					return terror;
				case "RetrieveDebugFileSize":
					{
						var f = new FileInfo(Path.Combine(root, "debug", "debug.exe"));
						return f.Exists ? (int)f.Length : debugSize;
					}
				case "RetrieveCompanyID":
					{
						var a = FindAcct(S(q, "strAcctNum"));
						return a == null ? "" : a["companyID"];
					}
				case "RetrieveMasterAcct":
					{
						var a = FindAcct(S(q, "strAcct"));
						var u = FindUser(S(q, "strAcct"), S(q, "strUser"));
						var t = NewTable("MasterAcct", "acct,company,address,city,state,zip,phone,contact,email,#maxUsers,userName,fullName,companyID,#userType,#status");
						if (u != null)
							t.Rows.Add(a["acct"], a["company"], a["address"], a["city"], a["state"], a["zip"], a["phone"], a["contact"], a["email"],
								Int(a["maxUsers"]), u.Name, u.FullName, a["companyID"], u.Type, u.Status);
						return Wrap(t);
					}
				case "RetrieveMailBoxCounts":
					{
						int type = I(q, "intType");
						return Mail(S(q, "strAcct")).Count(r => Eq(r[2], S(q, "strUser")) && (type == 0 ? (int)r[4] == 0 : (int)r[4] != 3));
					}
				case "RetrieveMail":
					return Rows("GetMail", Mail(S(q, "strAcct")).Where(r => Eq(r[2], S(q, "strUser")) && (int)r[4] != 3));
				case "RetrieveUnread":
					return Rows("Unread", Mail(S(q, "strAcct")).Where(r => Eq(r[1], S(q, "strUser")) && (int)r[4] == 0));
				case "SetMsgStatus":
					{
						var r = Msg(I(q, "intMSGID"));
						if (r == null) return false;
						r[4] = I(q, "intNewStatus");
						return true;
					}
				case "UpdateMessage":
					{
						var r = Msg(I(q, "intMsgID"));
						if (r == null) return false;
						r[9] = S(q, "strmessagea") ?? "";
						r[10] = S(q, "strmessageb") ?? "";
						r[11] = S(q, "strmessagec") ?? "";
						return true;
					}
				case "SendMail":
					{
						string acct = S(q, "stracct");
						var from = FindUser(acct, S(q, "struser"));
						var to = FindUser(acct, S(q, "strToUser"));
						if (from == null || to == null) return 0;
						var o = E(q, "structOptions");
						int id = nextId++;
						messages.Rows.Add(id, from.Name, to.Name, I(q, "intSendType"), 0, S(q, "strSubject") ?? "", S(q, "strMessage") ?? "",
							S(q, "strMsgDate") ?? "", 0, S(q, "strHeaderA") ?? "", S(q, "strHeaderB") ?? "", S(q, "strHeaderC") ?? "",
							I(o, "int128"), S(o, "str128Key") ?? "", I(o, "intReadOnceA"), I(o, "intReadOnceB"), I(o, "intReadOnceC"),
							I(o, "intFilesAttached"), I(o, "intUploadComplete"), I(o, "intViewOnce"), I(o, "intPostDestruct"), I(o, "intNoForward"),
							S(o, "strHeaderARTF") ?? "", S(o, "strHeaderBRTF") ?? "", S(o, "strHeaderCRTF") ?? "", I(o, "intADWarning"), FindAcct(acct)["acct"]);
						return id;
					}
				case "AssignAttachment":
					{
						var r = Msg(I(q, "MsgID"));
						if (r == null || !Eq(r[2], S(q, "ToUser")) || !Eq(r[26], S(q, "AcctNum"))) return false;
						r[8] = I(q, "intmastermsg");
						return true;
					}
				case "UpdateFileStatus":
					// (master, 0, 1, 0): the list file and the files of that master have been uploaded.
					return I(q, "intUpload") == 1 ? LoadList(I(q, "intMsgID")) : true;
				case "RetrieveFileNames":
					{
						var r = Msg(I(q, "intMsgId"));
						if (r == null || !Eq(r[2], S(q, "strUser"))) return new string[0];
						if (!files.ContainsKey((int)r[0])) LoadList((int)r[8]);
						List<string> l;
						return files.TryGetValue((int)r[0], out l) ? l.ToArray() : new string[0];
					}
				case "UpdateFileCount":
					{
						// A view-once message is closed: its remaining files are gone.
						var r = Msg(I(q, "intMsgID"));
						if (r == null) return 0;
						files[(int)r[0]] = new List<string>();
						r[17] = 0;
						return 1;
					}
				case "RetrieveUsers":
					{
						var a = FindAcct(S(q, "stracct"));
						var t = NewTable("Users", "userName,fullName");
						if (a != null)
							foreach (var u in a.Users.Where(u => I(q, "intType") == 1 || u.Status == 0))
								t.Rows.Add(u.Name.PadRight(10), u.FullName);
						return Wrap(t);
					}
				case "GetUserInfo":
					{
						// The client passes the combo text "name      (Full Name)".
						string name = S(q, "strUser") ?? "";
						if (name.IndexOf('(') > 0) name = name.Substring(0, name.IndexOf('('));
						var u = FindUser(S(q, "strAcct"), name);
						var t = NewTable("Users", "userName,password,fullName,#userType,#status");
						if (u != null) t.Rows.Add(u.Name, u.Password, u.FullName, u.Type, u.Status);
						return Wrap(t);
					}
				case "GetUserCount":
					{
						var a = FindAcct(S(q, "stracct"));
						return a == null ? 0 : a.Users.Count;
					}
				case "NewAddUser":
				case "UpdateUser":
				case "DeleteUser":
					{
						var a = FindAcct(S(q, "strAcct"));
						var su = E(q, "structUser");
						string name = (S(su, "strUserName") ?? "").Trim();
						var u = FindUser(S(q, "strAcct"), name);
						if (a == null || name == "") return false;
						if (method == "NewAddUser")
						{
							if (u != null) return false;
							a.Users.Add(u = new User { Name = name });
						}
						else if (u == null) return false;
						if (method == "DeleteUser") return a.Users.Remove(u);
						u.Password = S(su, "strUserPassword") ?? "";
						u.FullName = S(su, "strFullName") ?? "";
						u.Type = I(su, "intUserType");
						u.Status = I(su, "intStatus");
						return true;
					}
				case "RetrieveFolders":
					return Wrap(Folders(S(q, "strAcct"), S(q, "strUser")).Copy());
				case "UpdateFolders":
					{
						// intPass 2: no folders; 0: the first root (the list starts again); 1: one more folder.
						var t = Folders(S(q, "strAcct"), S(q, "strUser"));
						int pass = I(q, "intPass");
						if (pass != 1) t.Rows.Clear();
						var f = E(q, "myFolders");
						if (pass != 2) t.Rows.Add(S(f, "strFolderName") ?? "", S(f, "strParentFolder") ?? "", I(f, "intLocation"));
						return Wrap(t.Copy());
					}
				case "Send":
					// BriravelEmail: the error report is recorded in <root>/errormail.txt.
					File.AppendAllText(Path.Combine(root, "errormail.txt"), DateTime.Now + "\r\nTo: " + S(q, "strTo") + "\r\nSubject: "
						+ S(q, "strSubject") + "\r\n\r\n" + S(q, "strMessage") + "\r\n--------\r\n");
					return true;
			}
			throw new InvalidOperationException("Unknown method " + method);
		}

		#endregion

		#region State

		static bool Eq(object a, string b)
		{
			return string.Equals(Convert.ToString(a).Trim(), (b ?? "").Trim(), StringComparison.OrdinalIgnoreCase);
		}

		static int Int(string s)
		{
			int v;
			int.TryParse(s, out v);
			return v;
		}

		Account FindAcct(string acct)
		{
			return accounts.FirstOrDefault(a => Eq(a["acct"], acct));
		}

		User FindUser(string acct, string name)
		{
			var a = FindAcct(acct);
			return a == null ? null : a.Users.FirstOrDefault(u => Eq(u.Name, name));
		}

		IEnumerable<DataRow> Mail(string acct)
		{
			return messages.Rows.Cast<DataRow>().Where(r => Eq(r[26], acct));
		}

		DataRow Msg(int id)
		{
			return messages.Rows.Cast<DataRow>().FirstOrDefault(r => (int)r[0] == id);
		}

		DataTable Folders(string acct, string user)
		{
			string key = (acct ?? "").Trim() + "|" + (user ?? "").Trim().ToLower();
			DataTable t;
			if (!folders.TryGetValue(key, out t)) folders[key] = t = NewTable("Folders", "folderName,parentFolder,#location");
			return t;
		}

		// The list file PendingUploads\<master>.dll the program uploads: lines of 10-char msgID, 10-char recipient, local path.
		// Each file goes to the message of that master for that recipient.
		bool LoadList(int master)
		{
			string path = Upload(master + ".dll");
			if (path == null) return false;
			foreach (var line in File.ReadAllLines(path).Where(l => l.Length > 20))
			{
				string name = line.Substring(20).Trim();
				name = name.Substring(name.LastIndexOfAny(new[] { '\\', '/' }) + 1);
				foreach (var r in messages.Rows.Cast<DataRow>().Where(r => (int)r[8] == master && Eq(r[2], line.Substring(10, 10))))
				{
					List<string> l;
					if (!files.TryGetValue((int)r[0], out l)) files[(int)r[0]] = l = new List<string>();
					if (!l.Contains(name)) l.Add(name);
					r[18] = 1;
				}
			}
			return true;
		}

		// Columns "name" are strings, "#name" integers.
		static DataTable NewTable(string name, string columns)
		{
			var t = new DataTable(name);
			foreach (var c in columns.Split(','))
				if (c.StartsWith("#")) t.Columns.Add(c.Substring(1), typeof(int));
				else t.Columns.Add(c, typeof(string));
			return t;
		}

		static DataSet Wrap(DataTable t)
		{
			var ds = new DataSet();
			ds.Tables.Add(t);
			ds.AcceptChanges();
			return ds;
		}

		// A mailbox with no rows is a DataSet with no tables: the client reads that as "no messages".
		DataSet Rows(string table, IEnumerable<DataRow> rows)
		{
			var t = messages.Clone();
			t.TableName = table;
			foreach (var r in rows) t.ImportRow(r);
			return t.Rows.Count == 0 ? new DataSet() : Wrap(t);
		}

		#endregion
	}
}
