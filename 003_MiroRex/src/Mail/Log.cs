using System;
using System.IO;
using System.Collections;

namespace MiroRex.Mail
{
	public sealed class Log
	{
		#region Fields
		private ArrayList loggers;
		private StreamWriter streamWriter;
		private string path;
		private bool opened;
		#endregion


		#region Constructors
		/// <summary>
		/// Initializes a new instance of the Log class.
		/// </summary>
		public Log(string path)
		{
			this.path = path;
			loggers = new ArrayList();
		}
		#endregion

		#region Methods
		/// <summary>
		/// Registers a class that implements the <see cref="MiroRex.Mail.ILogger">ILogger</see> interface to
		/// receive notifications every time a log event occurs.
		/// </summary>
		public void RegisterLogger(ILogger logger)
		{
			if (!loggers.Contains(logger))
				loggers.Add(logger);
		}
		/// <summary>
		/// Unregisters a class that implements the <see cref="MiroRex.Mail.ILogger">ILogger</see> interface.
		/// </summary>
		public void UnregisterLogger(ILogger logger)
		{
			if (loggers.Contains(logger))
				loggers.Remove(logger);
		}
		internal void OpenWrite()
		{
			if (opened)
				Close();

			foreach (ILogger logger in loggers)
			{
				logger.StartLogging();
			}

			streamWriter = 
				new StreamWriter(new FileStream(path, FileMode.Append, FileAccess.Write, FileShare.None));			
			streamWriter.AutoFlush = true;
			opened = true;
		}
		internal void Close()
		{
			if (!opened)
				return;

			foreach (ILogger logger in loggers)
			{
				logger.EndLogging();
			}

			if (streamWriter != null)
			{
				((IDisposable)streamWriter).Dispose();
				streamWriter = null;
				opened = false;
			}
		}
		internal void Write(string log)
		{
			if (opened)
			{
				streamWriter.WriteLine(log);
				NotifyLoggers(log);
			}
		}
		private void NotifyLoggers(string line)
		{
			foreach (ILogger logger in loggers)
			{
				logger.WriteLog(line);
			}
		}
		#endregion
	}
}
