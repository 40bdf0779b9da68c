using System;

namespace MiroRex.Mail
{
	/// <summary>
	/// SmtpServer represents SMTP mailserver that is acceptible for SmtpMailSender.
	/// </summary>
	[Serializable]
	public sealed class SmtpServer
	{
		private string					userName;
		private string					password;
		private string					hostName;
		private int						port;

		/// <summary>
		/// Initializes with default values.
		/// </summary>
		public SmtpServer() : this("localhost", 25) 
		{
		}
		
		/// <summary>
		/// Initializes with arguments.
		/// </summary>
		/// <param name="hostName">a valid smtp host name.</param>
		public SmtpServer(string hostName) : this(hostName, 25) 
		{
		}
		
		/// <summary>
		/// Initializes with arguments.
		/// </summary>
		/// <param name="port">a valid smtp port number.</param>
		public SmtpServer(int port) : this("localhost", port) 
		{
		}
		
		/// <summary>
		/// Initializes with arguments. 
		/// </summary>
		/// <param name="hostName">a valid smtp host name.</param>
		/// <param name="port">a valid smtp port number.</param>
		public SmtpServer(string hostName, int port) : this(hostName, port, string.Empty, string.Empty)
		{
		}

		/// <summary>
		/// Initializes with arguments. 
		/// </summary>
		/// <param name="hostName">a valid smtp host name.</param>
		/// <param name="port">a valid smtp port number.</param>
		/// <param name="userName">a valid username.</param>
		/// <param name="password">a password associated with username.</param>
		public SmtpServer(string hostName, int port, string userName, string password)
		{
			this.hostName				= hostName;
			this.port					= port;
			this.userName				= userName;
			this.password				= password;
		}

		/// <summary>
		/// Gets or sets the DNS name or IP address of the SMTP mail host for mail sending.
		/// </summary>
		public string HostName
		{
			get
			{
				return hostName;
			}
			set
			{
				IOBase.CheckForNull(value);
				
				hostName				= value;
			}
		}

		/// <summary>
		/// Gets or sets a default user name for validation to a mail server.
		/// </summary>
		public string UserName
		{
			get
			{
				return userName;
			}
			set
			{
				IOBase.CheckForNull(value);
				
				userName				= value;
			}
		}

		/// <summary>
		/// Gets or sets a default password for validation to a mail server.
		/// </summary>
		public string Password
		{
			get
			{
				return password;
			}
			set
			{
				IOBase.CheckForNull(value);
				
				password				= value;
			}
		}

		/// <summary>
		/// Gets or sets the port number SmtpMailSender should connect to when sending messages.
		/// </summary>
		public int Port
		{
			get
			{
				return port;
			}		
			set
			{
				port = value;
			}
		}
	}
}
