using System;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// FTP exception class: a 4xx or 5xx reply, or an operation the client cannot run now.
	/// </summary>
	public class FtpException : Exception
	{
		/// <summary>
		/// Constructs an FTP exception object.
		/// </summary>
		public FtpException(string message) : base(message) {}
	}
}
