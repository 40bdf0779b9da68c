namespace MiroRex.Mail
{
	/// <summary>
	/// The Content-Transfer-Encoding of the message body.
	/// </summary>
	public enum BodyTransferEncoding
	{
		QuotedPrintable,
		Base64
	}
}
