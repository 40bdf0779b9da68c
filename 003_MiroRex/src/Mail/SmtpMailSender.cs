using System;
using System.Runtime.Serialization;

namespace MiroRex.Mail
{
	/// <summary>
	/// SmtpClientException is thrown when an SMTP server refuses a command or an SMTP error occurs.
	/// </summary>
	[Serializable()]
	public class SmtpClientException : ApplicationException
	{
		/// <summary>
		/// Default constructor.
		/// </summary>
		public SmtpClientException() : base()
		{
		}

		/// <summary>
		/// Initializes SmtpClientException class with custom exception message.
		/// </summary>
		/// <param name="message">custom error message.</param>
		public SmtpClientException(string message) : base(message)
		{
		}

		/// <summary>
		/// Initializes SmtpClientException class with custom exception message and inner exception.
		/// </summary>
		/// <param name="message">custom error message.</param>
		/// <param name="inner">inner exception that contains base exception message.</param>
		public SmtpClientException(string message, Exception inner) : base(message, inner)
		{
		}

		/// <summary>
		/// Deserializes Exception.
		/// </summary>
		protected SmtpClientException(SerializationInfo info, StreamingContext context) : 
												base (info, context)
		{
		}
	}

	/// <summary>
	/// SmtpClientConnectionException is thrown when there is unsuccessful attempt to open or close a connection to SMTP server.
	/// </summary>
	[Serializable()]
	public class SmtpClientConnectionException : SmtpClientException
	{

		/// <summary>
		/// Default constructor.
		/// </summary>
		public SmtpClientConnectionException() : base()
		{
		}

		/// <summary>
		/// Initializes SmtpClientConnectionException class with custom exception message.
		/// </summary>
		/// <param name="message">custom error message.</param>
		public SmtpClientConnectionException(string message) : base(message)
		{
		}

		/// <summary>
		/// Initializes SmtpClientConnectionException class with custom exception message and inner exception.
		/// </summary>
		/// <param name="message">custom error message.</param>
		/// <param name="inner">inner exception that contains base exception message.</param>
		public SmtpClientConnectionException(string message, Exception inner) : base(message, inner)
		{
		}

		/// <summary>
		/// Deserializes Exception.
		/// </summary>
		protected SmtpClientConnectionException(SerializationInfo info, StreamingContext context) : 
			base (info, context)
		{
		}
	}

	/// <summary>
	/// SmtpCommands class encapsulates SMTP commands and methods that can be applied
	/// </summary>
	internal sealed class SmtpCommands
	{
		private static readonly string[] commands	= 
			{
				"EHLO",	   // Enhanced hello.
				"HELO",    // Hello.
				"AUTH LOGIN", // AUTH LOGIN.
				"MAIL FROM:", // Setnder email address.
				"RCPT TO:",	  // Recipient email address.
				"DATA",       // Message data portion.
				"RSET",       // resets the system.
				"VRFY",       // verifies an address.
				"EXPN",       // expands the mailing list.
				"HELP",       // returns help info.
				"NOOP",       // no operation.
				"QUIT"        // exits the session.
			};

		/// <summary>
		/// Gets a string value by specifying a command sequence.
		/// </summary>
		/// <param name="command">command value</param>
		/// <returns>string value</returns>
		internal static string GetCommand(Command command)
		{
			return commands[(int)command];
		}
	}
}
