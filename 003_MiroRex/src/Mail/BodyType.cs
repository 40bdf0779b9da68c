namespace MiroRex.Mail
{
	/// <summary>
	/// Whether the Body holds the text itself or the path of a file holding it.
	/// </summary>
	public enum BodyType
	{
		Text,
		File
	}
}
