/*
 * Joins the connection settings and the message in one contract, with EmailMessage and
 * ConnectionArgs as set-only ways to swap either one. Send comes in synchronous overloads and
 * matching BeginSend/EndSend and BeginSendAll/EndSendAll pairs. The Serialize and Deserialize
 * methods exist for the whole client, the message and the connection arguments, each writing to a
 * file or returning a string.
 */
using System;
using System.Runtime.Serialization;

namespace MiroRex.Mail
{
	/// <summary>
	/// An SMTP client: connection arguments and message together, with the send,
	/// asynchronous send and persistence methods.
	/// </summary>
	public interface ISmtpClient : IConnectionArgs, IEmailMessage, ISerializable, ICloneable
	{
		/// <summary>
		/// Set-only, so these replace the settings that the inherited members expose.
		/// </summary>
		IEmailMessage EmailMessage { set; }
		IConnectionArgs ConnectionArgs { set; }

		void Send();
		void Send(IEmailMessage emailMessage);
		/// <summary>
		/// params lets several messages go in one call.
		/// </summary>
		void Send(params IEmailMessage[] emailMessages);
		IAsyncResult BeginSend();
		IAsyncResult BeginSend(IEmailMessage emailMessage);
		IAsyncResult BeginSend(AsyncCallback callback, object state);
		IAsyncResult BeginSend(AsyncCallback callback, object state, IEmailMessage emailMessage);
		/// <summary>
		/// Each Begin call is ended with its own End method.
		/// </summary>
		void EndSend(IAsyncResult ar);
		IAsyncResult BeginSendAll(params IEmailMessage[] emailMessages);
		IAsyncResult BeginSendAll(AsyncCallback callback, object state, params IEmailMessage[] emailMessages);
		void EndSendAll(IAsyncResult ar);

		void SerializeSmtpClient(string fileName);
		void SerializeSmtpClient(string fileName, ISmtpClient smtpClient);
		string SerializeSmtpClient();
		string SerializeSmtpClient(ISmtpClient smtpClient);
		ISmtpClient DeserializeSmtpClient(string source, bool inline);
		void SerializeEmailMessage(string fileName);
		void SerializeEmailMessage(string fileName, IEmailMessage emailMessage);
		string SerializeEmailMessage();
		string SerializeEmailMessage(IEmailMessage emailMessage);
		IEmailMessage DeserializeEmailMessage(string source, bool inline);
		void SerializeConnectionArgs(string fileName);
		void SerializeConnectionArgs(string fileName, IConnectionArgs connectionArgs);
		string SerializeConnectionArgs();
		string SerializeConnectionArgs(IConnectionArgs connectionArgs);
		IConnectionArgs DeserializeConnectionArgs(string source, bool inline);
	}
}
