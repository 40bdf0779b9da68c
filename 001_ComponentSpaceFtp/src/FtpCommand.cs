namespace ComponentSpace.Ftp
{
	/// <summary>
	/// FTP command base class.
	/// </summary>
	public abstract class FtpCommand
	{
		/// <summary>
		/// Ends each command sent (RFC 959).
		/// </summary>
		protected const string lineTerminator = "\r\n";

		/// <summary>
		/// Constructs an FTP command object for the given verb.
		/// </summary>
		protected FtpCommand(string verb)
		{
			this.verb = verb;
		}

		/// <summary>
		/// Returns the verb alone; derived commands append their parameters.
		/// </summary>
		public override string ToString()
		{
			return verb;
		}

		/// <summary>
		/// Returns the text after the verb and one space, without the line terminator.
		/// </summary>
		protected string ParseParameters(string command)
		{
			string text = command.TrimEnd('\r', '\n');
			int index = text.IndexOf(' ');

			return index < 0 ? string.Empty : text.Substring(index + 1);
		}

		#region Private

		private string verb;

		#endregion
	}
}
