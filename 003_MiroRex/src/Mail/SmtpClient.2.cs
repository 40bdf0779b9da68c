namespace MiroRex.Mail
{
	/// <summary>
	/// This signature takes any number of messages as one array.
	/// </summary>
	internal delegate void BeginSendAll(params IEmailMessage[] emailMessages);
	internal delegate void BeginSend();
}
