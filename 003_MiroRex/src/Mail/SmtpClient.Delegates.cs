namespace MiroRex.Mail
{
	/// <summary>
	/// This signature takes any number of messages as one array.
	/// </summary>
	internal delegate void BeginSendAll(params IEmailMessage[] emailMessages);
	/// <summary>
	/// The message is passed when the send is begun, so each worker sends its own message.
	/// </summary>
	internal delegate void BeginSend(IEmailMessage emailMessage);
}
