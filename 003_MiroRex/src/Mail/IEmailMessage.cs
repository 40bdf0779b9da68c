/*
 * The message contract that EmailMessage implements and that ISmtpClient inherits, so a client
 * object can also be used as a message. SmtpMailSender reads only these members.
 */
using System.Text;

namespace MiroRex.Mail
{
	/// <summary>
	/// An email message: addresses, subject, body, attachments and headers.
	/// </summary>
	public interface IEmailMessage
	{
		string FromAddress { get; set; }
		string FromName { get; set; }
		string ToAddress { get; set; }
		string ToName { get; set; }
		EmailAddressCollection Recipients { get; set; }
		EmailAddressCollection BccAddresses { get; set; }
		EmailAddressCollection CcAddresses { get; set; }
		AttachmentCollection Attachments { get; set; }
		HeaderCollection Headers { get; set; }
		string ReturnReceiptTo { get; set; }
		string Subject { get; set; }
		string Body { get; set; }
		string EncryptionKey { get; set; }
		Encoding BodyEncoding { get; set; }
		BodyFormat BodyFormat { get; set; }
		BodyType BodyType { get; set; }
		BodyTransferEncoding BodyTransferEncoding { get; set; }
		MessagePriority Priority { get; set; }
		bool EncryptMessage { get; set; }
		bool RequestReturnReceipt { get; set; }
		/// <summary>
		/// Restores the defaults so the same object can hold the next message.
		/// </summary>
		void ResetMailMessageState();
	}
}
