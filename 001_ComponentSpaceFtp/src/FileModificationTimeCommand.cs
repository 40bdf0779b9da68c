namespace ComponentSpace.Ftp
{
	/// <summary>
	/// File Modification Time Command class.
	/// </summary>
	public class FileModificationTimeCommand : FtpCommand
	{
		/// <summary>
		/// Constructs a File Modification Time Command object.
		/// </summary>
		public FileModificationTimeCommand() : base("MDTM") {}

		/// <summary>
		/// Constructs a File Modification Time Command object from a command string.
		/// </summary>
		public FileModificationTimeCommand(string command) : base("MDTM")
		{
            // The command string is parsed for the path parameter.
            pathName = ParseParameters(command);
		}

		/// <summary>
		/// Gets or sets the file path name.
		/// </summary>
		public string PathName
		{
			get {return pathName;}
			set {pathName = value;}
		}

		public override string ToString()
		{
			// The verb, a space and the path, followed by the line terminator that ends each
			// command sent.
			return base.ToString() + " " + pathName + lineTerminator;
		}

		#region Private

		private string pathName;

		#endregion
	}
}
