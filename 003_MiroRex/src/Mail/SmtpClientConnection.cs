/*
 * Manages one TCP session to an SMTP server for sending commands and reading replies. Connect
 * walks the configured servers in order, retrying each, and keeps the connection arguments that
 * Send and Receive later use for logging. Send and Receive throw unless Connect has succeeded, and
 * Disconnect clears that state so a new Connect can follow.
 */
using System;
using System.Net.Sockets;
using System.Text;

namespace MiroRex.Mail
{
	internal sealed class SmtpClientConnection
	{
		private SmtpTcpClient		tcpClient				= null;
		private IConnectionArgs		connectionArgs			= null;
		
		private bool				isConnected				= false;

		private byte[]				buffer					= null;		

		internal SmtpClientConnection()
		{
		}

		internal bool Connected
		{
			get
			{
				return isConnected;
			}
		}

		internal void Connect(IConnectionArgs connectionArgs)
		{
			if (isConnected)
			{
				throw new SmtpClientConnectionException("Already connected.");
			}

			this.connectionArgs = connectionArgs;
			
			tcpClient			= new SmtpTcpClient();

			// Each server gets Retries + 1 attempts, e.g. Retries 2 gives three tries before
			// moving on; with no servers the method returns with Connected still false.
			for (int i = 0; i < connectionArgs.SmtpServers.Count; i++)
			{
				for (int j = 0; j <= connectionArgs.Retries; j++)
				{
					try
					{
						tcpClient.Connect(this.connectionArgs[i].HostName, 
										this.connectionArgs[i].Port);

						tcpClient.ReceiveTimeout	= this.connectionArgs.ReceiveTimeout;
				
						this.connectionArgs.ActiveIndex = i;

						isConnected					= true;
					}
					catch(SocketException se)
					{
						// Only a failure on the last attempt of the last server escapes, wrapped
						// in the connection exception; every earlier socket failure moves to the
						// next attempt.
						if (i == connectionArgs.SmtpServers.Count - 1 && j == connectionArgs.Retries)
						{
							throw new SmtpClientConnectionException(se.Message, se);
						}
						else
						{
							continue;
						}
					}

					return;
				}
			}
		}

		internal void Disconnect()
		{
			if (!isConnected)
			{
				throw new SmtpClientConnectionException("Not connected.");
			}

			connectionArgs				= null;
						
			tcpClient.Close();

			tcpClient					= null;			
			isConnected					= false;
		}
		
		internal void Send(string smtpCommand)
		{
			Send(smtpCommand, false);
		}

		/// <summary>
		/// When hideContent is true, the log gets a placeholder instead of the command text;
		/// otherwise each CRLF pair in the command is logged as &lt;CRLF&gt;.
		/// </summary>
		internal void Send(string smtpCommand, bool hideContent)
		{
			if (!isConnected)
			{
				throw new SmtpClientConnectionException("Not connected.");
			}

			if (connectionArgs.Logger != null)
			{
				connectionArgs.Logger.Write(string.Format("[{0}]Sent: {1}",
					DateTime.Now.ToUniversalTime().ToString("r"),
					hideContent ? "<hidden><CRLF>" : smtpCommand.Replace("\r\n", "<CRLF>")));
			}

			// ASCII encoding turns any non-ASCII character into a question mark before it is sent.
			buffer						= Encoding.ASCII.GetBytes(smtpCommand);

			tcpClient.Send(buffer, 0, buffer.Length);
		}

		internal string Receive()
		{
			if (!isConnected)
			{
				throw new SmtpClientConnectionException("Not connected.");
			}

			string responseData			= tcpClient.Receive();
			
			if (connectionArgs.Logger != null)
			{
				connectionArgs.Logger.Write(string.Format("[{0}]Received: {1}<CRLF>", 
					DateTime.Now.ToUniversalTime().ToString("r"), 
					responseData.Replace("\r\n", "<CRLF>")));
			}

			return responseData;
		}
	}
}
