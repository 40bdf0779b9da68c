/*
 * EmailMessage keeps every message setting in a private field behind a property. Each setter of a
 * string, collection or encoding passes the value to IOBase.CheckForNull before storing it. The
 * constructor and ResetMailMessageState both run Initialize. SmtpMailSender compares FromAddress
 * and ToAddress with string.Empty, so the empty default counts as "missing" there.
 */
using System;
using System.Text;

namespace MiroRex.Mail
{
	/// <summary>
	/// EmailMessage holds the message that SmtpClient sends. Strings default to empty, the
	/// collections to empty collections, the body to UTF-8 plain text, quoted-printable,
	/// normal priority.
	/// </summary>
	[Serializable(), CLSCompliant(true)]
	public class EmailMessage : IEmailMessage
	{
		#region Fields
		private string fromAddress;
		private string fromName;
		private string toAddress;
		private string toName;
		/// <summary>
		/// Indexed by AddressType: the To recipients, Bcc and Cc addresses.
		/// </summary>
		private EmailAddressCollection[] addresses;
		private AttachmentCollection attachments;
		private HeaderCollection headers;
		private string returnReceiptTo;
		private string subject;
		private string body;
		private string encryptionKey;
		private Encoding bodyEncoding;
		private BodyFormat bodyFormat;
		private BodyType bodyType;
		private BodyTransferEncoding bodyTransferEncoding;
		private MessagePriority priority;
		private bool encryptMessage;
		private bool requestReturnReceipt;
		#endregion

		#region Constructors
		/// <summary>
		/// Initializes a new instance of the EmailMessage class.
		/// </summary>
		public EmailMessage()
		{
			Initialize();
		}
		#endregion

		#region Properties
		public string FromAddress
		{
			get { return fromAddress; }
			set { IOBase.CheckForNull(value); fromAddress = value; }
		}
		public string FromName
		{
			get { return fromName; }
			set { IOBase.CheckForNull(value); fromName = value; }
		}
		public string ToAddress
		{
			get { return toAddress; }
			set { IOBase.CheckForNull(value); toAddress = value; }
		}
		public string ToName
		{
			get { return toName; }
			set { IOBase.CheckForNull(value); toName = value; }
		}
		public EmailAddressCollection Recipients
		{
			// Recipients, BccAddresses and CcAddresses share the addresses array, using
			// AddressType casts as indexes.
			get { return addresses[(int)AddressType.To]; }
			set { IOBase.CheckForNull(value); addresses[(int)AddressType.To] = value; }
		}
		public EmailAddressCollection BccAddresses
		{
			get { return addresses[(int)AddressType.Bcc]; }
			set { IOBase.CheckForNull(value); addresses[(int)AddressType.Bcc] = value; }
		}
		public EmailAddressCollection CcAddresses
		{
			get { return addresses[(int)AddressType.Cc]; }
			set { IOBase.CheckForNull(value); addresses[(int)AddressType.Cc] = value; }
		}
		public AttachmentCollection Attachments
		{
			get { return attachments; }
			set { IOBase.CheckForNull(value); attachments = value; }
		}
		public HeaderCollection Headers
		{
			get { return headers; }
			set { IOBase.CheckForNull(value); headers = value; }
		}
		public string ReturnReceiptTo
		{
			get { return returnReceiptTo; }
			set { IOBase.CheckForNull(value); returnReceiptTo = value; }
		}
		public string Subject
		{
			get { return subject; }
			set { IOBase.CheckForNull(value); subject = value; }
		}
		public string Body
		{
			get { return body; }
			set { IOBase.CheckForNull(value); body = value; }
		}
		public string EncryptionKey
		{
			get { return encryptionKey; }
			set { IOBase.CheckForNull(value); encryptionKey = value; }
		}
		public Encoding BodyEncoding
		{
			get { return bodyEncoding; }
			set { IOBase.CheckForNull(value); bodyEncoding = value; }
		}
		public BodyFormat BodyFormat
		{
			get { return bodyFormat; }
			set { bodyFormat = value; }
		}
		public BodyType BodyType
		{
			get { return bodyType; }
			set { bodyType = value; }
		}
		public BodyTransferEncoding BodyTransferEncoding
		{
			get { return bodyTransferEncoding; }
			set { bodyTransferEncoding = value; }
		}
		public MessagePriority Priority
		{
			get { return priority; }
			set { priority = value; }
		}
		public bool EncryptMessage
		{
			get { return encryptMessage; }
			set { encryptMessage = value; }
		}
		public bool RequestReturnReceipt
		{
			get { return requestReturnReceipt; }
			set { requestReturnReceipt = value; }
		}
		#endregion

		#region Methods
		/// <summary>
		/// Restores every default; SmtpMailSender calls it after each send.
		/// </summary>
		public void ResetMailMessageState()
		{
			// Reset assigns new collection objects instead of clearing the old ones. A collection
			// fetched earlier from Recipients keeps its entries but no longer belongs to this
			// message.
			Initialize();
		}
		private void Initialize()
		{
			fromAddress = string.Empty;
			fromName = string.Empty;
			toAddress = string.Empty;
			toName = string.Empty;
			// Three slots, one for each AddressType used by the properties.
			addresses = new EmailAddressCollection[3];
			// All three collections are created here because SmtpMailSender.Rcpt enumerates each
			// one.
			addresses[(int)AddressType.To] = new EmailAddressCollection();
			addresses[(int)AddressType.Bcc] = new EmailAddressCollection();
			addresses[(int)AddressType.Cc] = new EmailAddressCollection();
			attachments = new AttachmentCollection();
			headers = new HeaderCollection();
			returnReceiptTo = string.Empty;
			subject = string.Empty;
			body = string.Empty;
			encryptionKey = string.Empty;
			// Defaults: UTF-8, plain text, a Body holding the text itself, quoted-printable and
			// Normal priority.
			bodyEncoding = Encoding.UTF8;
			bodyFormat = BodyFormat.PlainText;
			bodyType = BodyType.Text;
			bodyTransferEncoding = BodyTransferEncoding.QuotedPrintable;
			priority = MessagePriority.Normal;
			encryptMessage = false;
			requestReturnReceipt = false;
		}
		#endregion
	}
}
