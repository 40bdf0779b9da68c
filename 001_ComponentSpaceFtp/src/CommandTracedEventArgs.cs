using System;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// Command traced event handler.
	/// </summary>
	public delegate void CommandTracedEventHandler(object sender, CommandTracedEventArgs e);

	/// <summary>
	/// Command traced event args class.
	/// </summary>
	public class CommandTracedEventArgs : EventArgs
	{
		private string traceText;

		internal CommandTracedEventArgs(string traceText)
		{
			this.traceText = traceText;
		}

		/// <summary>
		/// Gets one command sent or one reply line received, without its line terminator.
		/// </summary>
		public string TraceText
		{
			get {return traceText;}
		}
	}
}
