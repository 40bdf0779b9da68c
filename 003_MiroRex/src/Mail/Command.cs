namespace MiroRex.Mail
{
	/// <summary>
	/// The values index the commands array of SmtpCommands.
	/// </summary>
	internal enum Command
	{
		EHLO = 0,
		HELO = 1,
		AUTH = 2,
		MAIL = 3,
		RCPT = 4,
		DATA = 5,
		RSET = 6,
		VRFY = 7,
		EXPN = 8,
		HELP = 9,
		NOOP = 10,
		QUIT = 11
	}
}
