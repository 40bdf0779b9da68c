/*
 * Declares the SMTP reply codes as read-only numbers and one method per command step.
 * SmtpMailSender implements it explicitly and compares each reply's first three digits with these
 * codes.
 */
namespace MiroRex.Mail
{
	/// <summary>
	/// The SMTP reply codes and commands spoken by <see cref="SmtpMailSender"/>.
	/// </summary>
	internal interface ISmtpClientProtocol
	{
		/// <summary>
		/// Reply codes with 2xx and 3xx meaning success or continue, and 4xx and 5xx meaning
		/// failure.
		/// </summary>
		int SystemStatus { get; }
		int HelpMessage { get; }
		int ServiceReady { get; }
		int ServiceClosing { get; }
		int AuthSuccessful { get; }
		int ActionOK { get; }
		int UserNotLocalWillForward { get; }
		int ServerChallenge { get; }
		int StartMailInput { get; }
		int ServiceNotAvailable { get; }
		int ActionNotTaken { get; }
		int ActionAborted { get; }
		int InsufficientStorage { get; }
		int UnrecognizedCommand { get; }
		int SyntaxErrorInArguments { get; }
		int CommandNotImplemented { get; }
		int BadCommandSequence { get; }
		int CommandNotImplementedForParameter { get; }
		int MailboxUnavailable { get; }
		int UserNotLocal { get; }
		int StorageAllocationExceeded { get; }
		int MailboxNameNotAllowed { get; }
		int TransactionFailed { get; }

		/// <summary>
		/// Init reads the server greeting, so it must run before the other commands.
		/// </summary>
		void Init();
		void Ehlo();
		void Helo();
		void Auth();
		void Mail();
		void Rcpt();
		void Data();
		void Rset();
		void NoOp();
		void Quit();
	}
}
