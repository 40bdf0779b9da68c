using System;
using System.IO;

namespace MiroRex.Mail
{
	internal sealed class IOBase
	{

		#region Methods
		/// <summary>
		/// Reads the specified binary file into a byte array.
		/// </summary>
		/// <param name="path">A string representing the path to the file.</param>
		/// <returns>A byte[] array representing as many bytes of the file specified.</returns>
		internal static byte[] ReadFile(string path)
		{
			using (MemoryStream data = new MemoryStream())
			{
				using (FileStream file = new FileStream(path, 
					FileMode.Open, FileAccess.Read, FileShare.None, 1024, false))
				{
					byte[] buffer = new byte[1024];

					long remainderCount = file.Length;
					int count = 0;

					while (remainderCount > 0 && (count = 
						file.Read(buffer, 0, (int)Math.Min(remainderCount, buffer.Length))) != 0)
					{
						data.Seek(0, SeekOrigin.End);
                
						data.Write(buffer, 0, count);
						remainderCount = remainderCount - count;
					}

					return data.ToArray();
				}
			}
		}
		/// <summary>
		/// Splits a base64 encoded string at 76 character intervals.
		/// RFC 2045 states that base64 line lengths must be 
		/// wrapped at no more than 76 characters.
		/// </summary>
		/// <param name="base64">A base64 encoded string.</param>
		/// <returns>The base64 string splitted at 76 character
		/// intervals.</returns>
		internal static string SplitBase64String(string base64)
		{
			System.Text.StringBuilder builder = 
				new System.Text.StringBuilder(base64.Length + 
				(base64.Length / 76) + 1);

			for (int i = 0; i < base64.Length; i+=76)
			{
				builder.Append(base64.Length - i > 76 ? 
					base64.Substring(i, 76) : 
					base64.Substring(i, base64.Length - i));
				builder.Append("\r\n");
			}

			return builder.ToString();
		}
		/// <summary>
		/// Checks a reference if it's a null reference, and if so, throws an exception 
		/// of type ArgumentNullException.
		/// </summary>
		/// <param name="value">The object reference to be checked.</param>
		internal static void CheckForNull(object value)
		{
			if (value == null)
				throw new ArgumentNullException();
		}
		#endregion

	}
}
