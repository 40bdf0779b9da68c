namespace ComponentSpace.Ftp
{
	/// <summary>
	/// Data connection type.
	/// </summary>
	public enum DataConnectionType
	{
		/// <summary>
		/// The client connects to the server (PASV).
		/// </summary>
		Passive,

		/// <summary>
		/// The server connects to the client (PORT).
		/// </summary>
		Active
	}
}
