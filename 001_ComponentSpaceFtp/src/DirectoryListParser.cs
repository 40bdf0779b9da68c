using System;
using System.Text.RegularExpressions;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// Directory list parser: reads the lines of a LIST reply.
	/// </summary>
	public static class DirectoryListParser
	{
		/// <summary>
		/// Parses the first item of a LIST reply, skipping blank lines and a "total N" line.
		/// Both the Unix "ls -l" format and the DOS format are understood.
		/// </summary>
		public static DirectoryListItem ParseDirectoryListItem(string listLine)
		{
			foreach (string line in listLine.Split('\r', '\n'))
			{
				string[] fields = line.Split(new char[] {' ', '\t'}, StringSplitOptions.RemoveEmptyEntries);
				long size;

				if (fields.Length == 0 || (fields.Length == 2 && fields[0] == "total"))
				{
					continue;
				}

				// DOS: MM-dd-yy  hh:mmtt  <DIR>|size  name
				if (fields.Length >= 4 && Regex.IsMatch(fields[0], @"^\d{2}-\d{2}-\d{2,4}$"))
				{
					if (fields[2] == "<DIR>")
					{
						return new DirectoryListItem(0);
					}

					if (long.TryParse(fields[2], out size))
					{
						return new DirectoryListItem(size);
					}
				}
				// Unix: permissions links owner group size month day time|year name
				else if (fields.Length >= 9 && long.TryParse(fields[4], out size))
				{
					return new DirectoryListItem(size);
				}

				throw new FtpException("Unrecognised directory list line: " + line);
			}

			throw new FtpException("The directory list holds no item.");
		}
	}
}
