namespace ComponentSpace.Ftp
{
	/// <summary>
	/// Data transfer mode, sent as TYPE before each transfer.
	/// </summary>
	public enum TransferMode
	{
		/// <summary>
		/// Image (TYPE I): the bytes are sent unchanged.
		/// </summary>
		Binary,

		/// <summary>
		/// ASCII (TYPE A): the local file is taken to hold CR LF line ends already.
		/// </summary>
		ASCII
	}
}
