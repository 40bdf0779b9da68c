/*
 * Drives one SMTP session over an SmtpClientConnection. Connect reads the greeting, sends HELO or
 * EHLO, and may authenticate. SendMessage then runs MAIL, RCPT and DATA for one message. Each step
 * sends a line, reads a reply into smtpResponse and throws SmtpClientException with that reply
 * when the code is not the expected one. Dispose sends QUIT, closes the log and resets both the
 * connection arguments and the message object the caller passed in.
 */
using System;
using System.Net;
using System.Text;

namespace MiroRex.Mail
{
	internal sealed class SmtpMailSender : ISmtpClientProtocol, IDisposable
	{
		private const string				CrLf		= "\r\n";
		private const string				Dot			= ".";
		
		/// <summary>
		/// Set by Connect, then read by Auth, Init and Dispose.
		/// </summary>
		private IConnectionArgs				connectionArgs		= null;
		/// <summary>
		/// Set by SendMessage. Dispose resets this object, which is the caller's own message.
		/// </summary>
		private IEmailMessage				emailMessage		= null;
		private SmtpClientConnection		smtpConnection		= null;

		/// <summary>
		/// The last reply read. Its text becomes the message of any SmtpClientException.
		/// </summary>
		private string						smtpResponse		= string.Empty;		

		internal SmtpMailSender()
		{
			smtpConnection					= new SmtpClientConnection();
		}
		
		#region ISmtpClientProtocol implementation.
		/// <summary>
		/// The codes are explicit interface members, so this class reads them through an
		/// ISmtpClientProtocol cast.
		/// </summary>
		int ISmtpClientProtocol.SystemStatus
		{
			get { return 211; }
		}

		int ISmtpClientProtocol.HelpMessage
		{
			get { return 214; }
		}

		int ISmtpClientProtocol.ServiceReady
		{
			get { return 220; }
		}

		int ISmtpClientProtocol.ServiceClosing
		{
			get { return 221; }
		}

		int ISmtpClientProtocol.AuthSuccessful
		{
			get { return 235; }
		}

		int ISmtpClientProtocol.ActionOK
		{
			get { return 250; }
		}

		int ISmtpClientProtocol.UserNotLocalWillForward
		{
			get { return 251; }
		}

		int ISmtpClientProtocol.ServerChallenge
		{
			get { return 334; }
		}

		int ISmtpClientProtocol.StartMailInput
		{
			get { return 354; }
		}

		int ISmtpClientProtocol.ServiceNotAvailable
		{
			get { return 421; }
		}

		int ISmtpClientProtocol.ActionNotTaken
		{
			get { return 450; }
		}

		int ISmtpClientProtocol.ActionAborted
		{
			get { return 451; }
		}

		int ISmtpClientProtocol.InsufficientStorage
		{
			get { return 452; }
		}

		int ISmtpClientProtocol.UnrecognizedCommand
		{
			get { return 500; }
		}

		int ISmtpClientProtocol.SyntaxErrorInArguments
		{
			get { return 501; }
		}

		int ISmtpClientProtocol.CommandNotImplemented
		{
			get { return 502; }
		}

		int ISmtpClientProtocol.BadCommandSequence
		{
			get { return 503; }
		}

		int ISmtpClientProtocol.CommandNotImplementedForParameter
		{
			get { return 504; }
		}

		int ISmtpClientProtocol.MailboxUnavailable
		{
			get { return 550; }
		}

		int ISmtpClientProtocol.UserNotLocal
		{
			get { return 551; }
		}

		int ISmtpClientProtocol.StorageAllocationExceeded
		{
			get { return 552; }
		}

		int ISmtpClientProtocol.MailboxNameNotAllowed
		{
			get { return 553; }
		}

		int ISmtpClientProtocol.TransactionFailed
		{
			get { return 554; }
		}

		void ISmtpClientProtocol.Init()
		{
			// The server speaks first, and anything other than 220 ends the connect.
			smtpResponse				= smtpConnection.Receive();

			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ServiceReady)
			{
				throw new SmtpClientException(smtpResponse);
			}

			// When InitialMultilineResponse is set, lines are read until one has a space after the
			// code. Every line must carry 220.
			if (connectionArgs.InitialMultilineResponse)
			{
				while (!IsMultilineEndMessage(smtpResponse))
				{
					smtpResponse		= smtpConnection.Receive();

					if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ServiceReady)
					{
						throw new SmtpClientException(smtpResponse);
					}
				}
			}
		}

		void ISmtpClientProtocol.Ehlo()
		{
			smtpConnection.Send(SmtpCommands.GetCommand(Command.EHLO) + " " +
				Dns.GetHostName() + CrLf);

			smtpResponse				= smtpConnection.Receive();

			// A 500 reply means the server does not know EHLO, so the session falls back to HELO.
			if (ParseSmtpResponse(smtpResponse) == ((ISmtpClientProtocol)this).UnrecognizedCommand)
			{
				((ISmtpClientProtocol)this).Helo();

				return;
			}

			if (ParseSmtpResponse(smtpResponse) == ((ISmtpClientProtocol)this).ActionOK)
			{
				// EHLO answers with lines such as "250-SIZE" until a line like "250 HELP" ends the
				// list. Each line must be 250.
				while (!IsMultilineEndMessage(smtpResponse))
				{
					smtpResponse		= smtpConnection.Receive();

					if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ActionOK)
					{
						throw new SmtpClientException(smtpResponse);
					}
				}
			}
			else
			{
				throw new SmtpClientException(smtpResponse);
			}
		}

		void ISmtpClientProtocol.Helo()
		{
			smtpConnection.Send(SmtpCommands.GetCommand(Command.HELO) + " " +
				Dns.GetHostName() + CrLf);

			smtpResponse				= smtpConnection.Receive();

			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ActionOK)
			{
				throw new SmtpClientException(smtpResponse);
			}
		}

		void ISmtpClientProtocol.Auth()
		{
			// Each of the three sends must get the expected reply: 334 after the command, 334
			// after the username, and 235 after the password.
			smtpConnection.Send(SmtpCommands.GetCommand(Command.AUTH) + CrLf);

			smtpResponse				= smtpConnection.Receive();

			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ServerChallenge)
			{
				throw new SmtpClientException(smtpResponse);
			}

			// The username and the password are ASCII-encoded and sent in base64.
			smtpConnection.Send(Convert.ToBase64String(
				Encoding.ASCII.GetBytes(connectionArgs.UserName)) + CrLf);

			smtpResponse				= smtpConnection.Receive();

			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ServerChallenge)
			{
				throw new SmtpClientException(smtpResponse);
			}

			smtpConnection.Send(Convert.ToBase64String(
				Encoding.ASCII.GetBytes(connectionArgs.Password)) + CrLf, true);

			smtpResponse				= smtpConnection.Receive();

			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).AuthSuccessful)
			{
				throw new SmtpClientException(smtpResponse);
			}
		}

		void ISmtpClientProtocol.Mail()
		{
			// An empty FromAddress is refused before anything is sent.
			if (emailMessage.FromAddress == string.Empty)
			{
				throw new SmtpClientException("From address is missing.");
			}

			smtpConnection.Send(SmtpCommands.GetCommand(Command.MAIL) + 
				"<" + StripLineBreaks(emailMessage.FromAddress) + ">" + CrLf);

			smtpResponse				= smtpConnection.Receive();

			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ActionOK)
			{
				throw new SmtpClientException(smtpResponse);
			}
		}

		void ISmtpClientProtocol.Rcpt()
		{
			// ToAddress is required and is always sent as the first recipient.
			if (emailMessage.ToAddress == string.Empty)
			{
				throw new SmtpClientException("To address is missing.");
			}

			smtpConnection.Send(SmtpCommands.GetCommand(Command.RCPT) + 
				"<" + StripLineBreaks(emailMessage.ToAddress) + ">" + CrLf);

			smtpResponse				= smtpConnection.Receive();

			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ActionOK)
			{
				throw new SmtpClientException(smtpResponse);
			}

			// Then To, Bcc and Cc are sent in that order. Each non-empty address gets its own
			// command, and any reply other than 250 aborts the send.
			SendRecipientsAddresses(emailMessage.Recipients);
			SendRecipientsAddresses(emailMessage.BccAddresses);
			SendRecipientsAddresses(emailMessage.CcAddresses);
		}

		void ISmtpClientProtocol.Data()
		{
			smtpConnection.Send(SmtpCommands.GetCommand(Command.DATA) + CrLf);

			smtpResponse				= smtpConnection.Receive();

			// The server must answer 354 before any message text is sent.
			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).StartMailInput)
			{
				throw new SmtpClientException(smtpResponse);
			}

			// Dot-stuffing: a line that starts with a dot gets a second dot, so "a\r\n.b" is sent
			// as "a\r\n..b". Only the final CRLF, dot, CRLF then ends the data.
			smtpConnection.Send(MimeMessage.GenerateMimeMessage(emailMessage).Replace(CrLf + Dot, CrLf + Dot + Dot));
			smtpConnection.Send(CrLf + Dot + CrLf);

			smtpResponse				= smtpConnection.Receive();

			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ActionOK)
			{					
				throw new SmtpClientException(smtpResponse);
			}
		}

		void ISmtpClientProtocol.Rset()
		{
			smtpConnection.Send(SmtpCommands.GetCommand(Command.RSET) + CrLf);

			smtpResponse				= smtpConnection.Receive();

			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ActionOK)
			{					
				throw new SmtpClientException(smtpResponse);
			}
		}

		void ISmtpClientProtocol.NoOp()
		{
			smtpConnection.Send(SmtpCommands.GetCommand(Command.NOOP) + CrLf);

			smtpResponse				= smtpConnection.Receive();

			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ActionOK)
			{					
				throw new SmtpClientException(smtpResponse);
			}
		}

		void ISmtpClientProtocol.Quit()
		{
			smtpConnection.Send(SmtpCommands.GetCommand(Command.QUIT) + CrLf);

			smtpResponse				= smtpConnection.Receive();

			if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ServiceClosing)
			{
				throw new SmtpClientException(smtpResponse);
			}
		}

		#endregion

		#region IDisposable implementation.

		public void Dispose()
		{
			// The QUIT and cleanup run only while the connection is still open. After a first
			// Dispose the connection is null, so a second call skips this block.
			if (smtpConnection != null && smtpConnection.Connected)
			{
				// A failed QUIT is swallowed so that the logger and the socket are still closed.
				try
				{
					((ISmtpClientProtocol)this).Quit();
				}
				catch (Exception)
				{
					// The session ends either way; an error here would hide the one that ended it.
				}
				
				if (connectionArgs.Logger != null)
				{
					connectionArgs.Logger.Close();
				}

				smtpConnection.Disconnect();
				smtpConnection			= null;
	
				// The caller's connection arguments are reset and the reference dropped.
				connectionArgs.ResetConnectionArgsState();
				connectionArgs			= null;
			}

			if (emailMessage != null)
			{
				emailMessage.ResetMailMessageState();
				emailMessage			= null;
			}
		}

		#endregion

		/// <summary>
		/// The order matters: socket, log, greeting, then HELO or EHLO. Auth runs only in extended
		/// mode and only when both UserName and Password are non-empty.
		/// </summary>
		internal void Connect(IConnectionArgs connectionArgs)
		{
			this.connectionArgs			= connectionArgs;
			smtpConnection.Connect(this.connectionArgs);

			// The log is opened before Init, so the greeting is logged too.
			if (this.connectionArgs.Logger != null)
			{
				this.connectionArgs.Logger.OpenWrite();
			}

			((ISmtpClientProtocol)this).Init();

			if (!this.connectionArgs.ExtendedMode)
			{
				((ISmtpClientProtocol)this).Helo();
			}
			else
			{
				((ISmtpClientProtocol)this).Ehlo();
			}

			if (this.connectionArgs.ExtendedMode && this.connectionArgs.UserName != string.Empty && 
				this.connectionArgs.Password != string.Empty)
			{
				((ISmtpClientProtocol)this).Auth();
			}
		}

		/// <summary>
		/// Needs a prior Connect. It can be called once for each message on the same session.
		/// </summary>
		internal void SendMessage(IEmailMessage emailMessage)
		{
			this.emailMessage			= emailMessage;

			((ISmtpClientProtocol)this).Mail();
			((ISmtpClientProtocol)this).Rcpt();
			((ISmtpClientProtocol)this).Data();
		}

		internal void Close()
		{
			Dispose();
		}

		private bool IsMultilineEndMessage(string smtpResponse)
		{
			// Reads the character after the three-digit code: a space ends a reply and a hyphen
			// means more lines follow. A reply shorter than four characters throws
			// IndexOutOfRangeException.
			return smtpResponse[3] == ' ';
		}

		private int ParseSmtpResponse(string smtpResponse)
		{
			// Parses the first three characters. A reply that does not start with digits throws
			// FormatException.
			return int.Parse(smtpResponse.Substring(0, 3));
		}

		internal static string StripLineBreaks(string value)
		{
			if (value == null)
			{
				return value;
			}

			// Null is returned as is. Otherwise every CR and LF is removed, so "a@b\r\nc" becomes
			// "a@bc".
			return value.Replace("\r", string.Empty).Replace("\n", string.Empty);
		}

		private void SendRecipientsAddresses(EmailAddressCollection emailAddresses)
		{
			foreach (EmailAddress emailAddress in emailAddresses)
			{
				// Empty addresses in the collections are skipped rather than refused.
				if (emailAddress.Address != string.Empty)
				{
					smtpConnection.Send(SmtpCommands.GetCommand(Command.RCPT) + 
						"<" + StripLineBreaks(emailAddress.Address) + ">" + CrLf);

					smtpResponse		= smtpConnection.Receive();

					if (ParseSmtpResponse(smtpResponse) != ((ISmtpClientProtocol)this).ActionOK)
					{
						throw new SmtpClientException(smtpResponse);
					}
				}
			}
		}
	}
}
