namespace ComponentSpace.Ftp
{
	/// <summary>
	/// Fail safe transfer event handler.
	/// </summary>
	public delegate void FailSafeTransferEventHandler(object sender, FailSafeTransferEventArgs e);
}
