using System.Collections;

namespace MiroRex.Mail
{
	/// <summary>
	/// The connection arguments: the SMTP servers, the server selected by ActiveIndex,
	/// extended mode, retries, receive timeout and logging.
	/// </summary>
	public interface IConnectionArgs : IEnumerable
	{
		SmtpServer this[int index] { get; set; }
		Log Logger { get; }
		SmtpServerCollection SmtpServers { get; set; }
		string UserName { get; set; }
		string Password { get; set; }
		string HostName { get; set; }
		int Port { get; set; }
		bool ExtendedMode { get; set; }
		bool InitialMultilineResponse { get; set; }
		string LogToFileName { get; set; }
		int Retries { get; set; }
		int ReceiveTimeout { get; set; }
		int ActiveIndex { get; set; }
		void ResetConnectionArgsState();
	}
}
