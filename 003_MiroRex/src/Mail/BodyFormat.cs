namespace MiroRex.Mail
{
	/// <summary>
	/// The format of the message body: text/plain or text/html.
	/// </summary>
	public enum BodyFormat
	{
		PlainText,
		Html
	}
}
