/*
 * Builds one complete multipart/mixed MIME message as a string from an IEmailMessage. The headers
 * come first: From, To, CC, Subject, Date, priority, an optional return receipt, the mailer and
 * the user headers. Then come a single body part, one base64 part per attachment and a closing
 * boundary. The body can be read from a file through IOBase.ReadFile. It is then encrypted and
 * base64-encoded, or quoted-printable encoded, or plain base64-encoded, and any base64 text is
 * wrapped with IOBase.SplitBase64String. Header text that is not ASCII becomes an encoded-word
 * through ConvertHeader.
 */
using System;
using System.IO;
using System.Text;
using System.Reflection;
using System.Security.Cryptography;

namespace MiroRex.Mail
{
	public sealed class MimeMessage
	{
		#region Constants
		private const string CrLf = "\r\n";
		#endregion
        
		#region Constructors
		/// <summary>
		/// Every member is static, and the private constructor stops callers from creating
		/// instances.
		/// </summary>
		private MimeMessage()
		{
		}
		#endregion

		#region Methods
		public static string GenerateMimeMessage(IEmailMessage emailMessage) 
		{
			// Each call uses a new GUID string as the part boundary, and base64 text cannot
			// contain it because '-' is not in the base64 alphabet.
			string boundary = Guid.NewGuid().ToString();
			
			StringBuilder builder = new StringBuilder();

			if (emailMessage.FromName != string.Empty)
				builder.AppendFormat("From: \"{0}\" <{1}>{2}", IsAscii(emailMessage.FromName) ? 
					emailMessage.FromName : ConvertHeader(emailMessage.FromName, 
					emailMessage.BodyEncoding), SmtpMailSender.StripLineBreaks(emailMessage.FromAddress), CrLf);
			else
				builder.AppendFormat("From: <{0}>{1}", SmtpMailSender.StripLineBreaks(emailMessage.FromAddress), CrLf);

			if (emailMessage.ToName != string.Empty)
				builder.AppendFormat("To: \"{0}\" <{1}>{2}", IsAscii(emailMessage.ToName) ? 
					emailMessage.ToName : ConvertHeader(emailMessage.ToName, 
					emailMessage.BodyEncoding), SmtpMailSender.StripLineBreaks(emailMessage.ToAddress), CrLf);
			else
				builder.AppendFormat("To: <{0}>{1}", SmtpMailSender.StripLineBreaks(emailMessage.ToAddress), CrLf);
			
			// Add to
			foreach (EmailAddress address in emailMessage.Recipients)
			{
				if (address.Name != string.Empty)
					builder.AppendFormat("To: \"{0}\" <{1}>{2}", IsAscii(address.Name) ? 
						address.Name : ConvertHeader(address.Name, emailMessage.BodyEncoding), 
						address.Address, CrLf);
				else
					builder.AppendFormat("To: <{0}>{1}", address.Address, CrLf);
			}

			// Add CC
			foreach (EmailAddress address in emailMessage.CcAddresses)
			{
				if (address.Name != string.Empty)
					builder.AppendFormat("CC: \"{0}\" <{1}>{2}", IsAscii(address.Name) ? 
						address.Name : ConvertHeader(address.Name, emailMessage.BodyEncoding), 
						address.Address, CrLf);
				else
					builder.AppendFormat("CC: <{0}>{1}", address.Address, CrLf);

			}
			if (emailMessage.Subject != string.Empty)
				builder.AppendFormat("Subject: {0}{1}", IsAscii(emailMessage.Subject) ? 
					emailMessage.Subject : ConvertHeader(emailMessage.Subject, emailMessage.BodyEncoding), CrLf);

			// The "r" format writes the RFC 1123 form, which is labelled GMT, so the time is first
			// converted to UTC.
			builder.AppendFormat("Date: {0}{1}", DateTime.Now.ToUniversalTime().ToString(
				"r", System.Globalization.DateTimeFormatInfo.InvariantInfo), CrLf);
			// ### Importance
			builder.AppendFormat("X-Priority: {0}{1}", ((int)emailMessage.Priority).ToString(), CrLf);
			/* Return-Receipt-To: email@domain.com 
			 *     or
			 * Return-Receipt-To: <email@domain.com> 
			 *     or
			 * Return-Receipt-To: Email Name <email@domain.com> */
			if (emailMessage.RequestReturnReceipt == true)
			{
				// The value is ReturnReceiptTo if it is set, otherwise "FromName <FromAddress>"
				// when there is a name, otherwise the bare FromAddress. Here FromName is not
				// encoded even when it is not ASCII.
				builder.AppendFormat("Return-Receipt-To: {0}{1}", SmtpMailSender.StripLineBreaks(
					emailMessage.ReturnReceiptTo != string.Empty ? emailMessage.ReturnReceiptTo : 
					emailMessage.FromName != string.Empty ? 
					string.Format("{0} <{1}>", emailMessage.FromName, 
					emailMessage.FromAddress) :  emailMessage.FromAddress), CrLf);
			}
			builder.AppendFormat("X-Mailer: MiroRex SMTP Client, Version: {0}{1}", 
				Assembly.GetExecutingAssembly().GetName().Version.ToString(), CrLf);

			// Append user headers 
			foreach (Header header in emailMessage.Headers)
			{
				// Header names are written exactly as given, and only the values are checked by
				// IsAscii and encoded if needed.
				builder.AppendFormat("{0}: {1}{2}", header.Name, IsAscii(header.Value) ? 
					header.Value : ConvertHeader(header.Value, emailMessage.BodyEncoding), CrLf);
			}

            // Add MIME encoding
			builder.AppendFormat("MIME-Version: 1.0{0}", CrLf);
			// The doubled CRLF ends the header block, and the preamble line that follows sits
			// before the first boundary.
			builder.AppendFormat("Content-Type: multipart/mixed; boundary=\"{0}\"{1}{1}", boundary, CrLf);
			builder.AppendFormat("This is a multi-part message in MIME format.{0}{1}", CrLf, CrLf);

			// Add the body
			builder.AppendFormat("--{0}{1}", boundary, CrLf);

			// Check the body format
			if (emailMessage.BodyFormat == BodyFormat.PlainText)
				builder.AppendFormat("Content-Type: text/plain; charset=\"{0}\"{1}", emailMessage.BodyEncoding.BodyName, CrLf);
			else
				builder.AppendFormat("Content-Type: text/html; charset=\"{0}\"{1}", emailMessage.BodyEncoding.BodyName, CrLf);

			// An encrypted body is base64 whatever the transfer encoding asked for.
			if (emailMessage.BodyTransferEncoding == BodyTransferEncoding.QuotedPrintable && 
				!(emailMessage.EncryptMessage && emailMessage.EncryptionKey != string.Empty)) 
				builder.AppendFormat("Content-Transfer-Encoding: quoted-printable{0}{1}", CrLf, CrLf);
			else
				builder.AppendFormat("Content-Transfer-Encoding: base64{0}{1}", CrLf, CrLf);
                        
			// When BodyType is File, Body holds a path. The file bytes are decoded with
			// BodyEncoding here and encoded back to bytes below.
			string body = emailMessage.Body;

			// From a file?
			if (emailMessage.BodyType == BodyType.File) 
				body = emailMessage.BodyEncoding.GetString(IOBase.ReadFile(emailMessage.Body));

			// This test must match the one that chose the Content-Transfer-Encoding header above,
			// or the header would mislabel the body.
			if (emailMessage.EncryptMessage && emailMessage.EncryptionKey != string.Empty)
				body = IOBase.SplitBase64String(EncryptMessage(emailMessage.EncryptionKey, 
					emailMessage.BodyEncoding.GetBytes(body)));
			else
			{
				if (emailMessage.BodyTransferEncoding == BodyTransferEncoding.QuotedPrintable)
					body = EncodeAsQuotedPrintable(emailMessage.BodyEncoding.GetBytes(body));
				else
					body = IOBase.SplitBase64String(Convert.ToBase64String(emailMessage.BodyEncoding.GetBytes(body)));
			}
			builder.AppendFormat("{0}{1}{2}", body, CrLf, CrLf);

			// Check attachments
			foreach (Attachment attachment in emailMessage.Attachments)
			{
				builder.AppendFormat("--{0}{1}", boundary, CrLf);
				builder.AppendFormat("Content-Type: {0}; name=\"{1}\"{2}", attachment.ContentType, attachment.FileName, CrLf);
				builder.AppendFormat("Content-Transfer-Encoding: base64{0}", CrLf);
				builder.AppendFormat("Content-Disposition: attachment; filename=\"{0}\"{1}{2}", attachment.FileName, CrLf, CrLf);
				// FileBase64Data is written as it is, with no line wrapping applied here.
				builder.AppendFormat("{0}{1}{2}", attachment.FileBase64Data, CrLf, CrLf);
			}

			// Only the closing boundary carries the trailing "--".
			builder.AppendFormat("--{0}--{1}", boundary, CrLf);
            
			return builder.ToString();
		} 
        
		/// <summary>
		/// Works in two passes. The first keeps bytes 33–60 and 62–126, CR, LF, tab and space as
		/// literal characters. Every other byte, including '=' (61), becomes "=" plus two hex
		/// digits, so 61 gives "=3D" and 0xE9 gives "=E9". The second pass adds soft line breaks.
		/// </summary>
		private static string EncodeAsQuotedPrintable(byte[] inArray)
		{
			StringBuilder sb = new StringBuilder();
			int byteIndex;
			for (byteIndex = 0; byteIndex < inArray.Length; byteIndex++)
			{   
				if ((((inArray[byteIndex] >= 0x21) && (inArray[byteIndex] <= 60)) || 
					((inArray[byteIndex] >= 0x3e) && (inArray[byteIndex] <= 126))) || 
					(((inArray[byteIndex] == 13) || (inArray[byteIndex] == 10)) || 
					((inArray[byteIndex] == 9) || (inArray[byteIndex] == 0x20))))
				{
					sb.Append((char)inArray[byteIndex]);
				}
				else
				{
					sb.Append("=");
					sb.Append(inArray[byteIndex].ToString("X2"));
				}
			}
			string encodedStr = sb.ToString();     

			// CORRECT SOFT LINEBREAKS AT 76 CHAR INTERVALS
			sb.Length = 0;
			int index = 0;
			for( int i = 0; i < encodedStr.Length; i++ )
			{  
				// A CR, an LF or the last character flushes the pending segment with that
				// character included, so hard line breaks restart the length count.
				if( encodedStr[i] == '\n' || encodedStr[i] == '\r' || i == encodedStr.Length - 1 )
				{  
					sb.Append( encodedStr.Substring( index, i - index + 1 ) );
					index = i + 1;	
					continue;
				}
				// Once the run passes 76 characters, i walks back to a whitespace character or to
				// the last character of an "=XX" escape, so no escape is split. A soft break
				// "=\r\n" then goes after i.
				if( i - index > 76 )
				{  
					bool ok = true;
					while( ok ) 
					{  
						if( i > 1 )
							ok = !Char.IsWhiteSpace( encodedStr, i ) && encodedStr[i-2] != '=';
						// go back to the last space in the string 
						if( ok )
							--i; 
						// if the is a word with more than 76, break at 76
						if( i == index )
						{  
							// If walking back reaches the start of the segment, the break is
							// forced at 76 characters past it.
							i = index + 76;
							break;
						}
					}
					sb.Append( encodedStr.Substring( index, i - index + 1 ) );
					sb.Append( "=\r\n" );
					index = i + 1;
					continue;
				}
			}
			return sb.ToString();
		}
		/// <summary>
		/// A line break counts as not ASCII too, so text holding one is written encoded and
		/// cannot start a header line of its own.
		/// </summary>
		private static bool IsAscii(string chars)
		{
			for (int i = 0; i < chars.Length; i++)
			{
				// A line break counts as not ASCII in this check, and an empty string returns
				// true.
				if (chars[i] > 127 || chars[i] == '\r' || chars[i] == '\n')
					return false;
			}

			return true;
		}
		private static string ConvertHeader(string header, Encoding encoding)
		{
			// Produces a base64 encoded-word. For UTF-8 and "é", the bytes C3 A9 give
			// "=?utf-8?B?w6k=?=".
			return string.Format("=?{0}?B?{1}?=", encoding.BodyName, Convert.ToBase64String(encoding.GetBytes(header)));
		}
		/// <summary>
		/// The key is the UTF-16 bytes of the key string, 2 bytes per character. Rijndael accepts
		/// 16, 24 or 32 bytes, so only keys of 8, 12 or 16 characters work, and any other length
		/// makes CreateEncryptor throw.
		/// </summary>
		private static string EncryptMessage(string key, byte[] text)
		{
			using (MemoryStream stream = new MemoryStream())
			{
				using (CryptoStream crypto = 
					new CryptoStream(stream, new RijndaelManaged().CreateEncryptor(Encoding.Unicode.GetBytes(key), 
					new byte[16]), CryptoStreamMode.Write))
				{
					crypto.Write(text, 0, text.Length);
					// FlushFinalBlock writes the padded last block before the stream is read.
					crypto.FlushFinalBlock();
				}

				// MemoryStream.ToArray still works after disposing the CryptoStream has closed the
				// underlying stream.
				return Convert.ToBase64String(stream.ToArray());
			}
		}
		#endregion
	}
}
