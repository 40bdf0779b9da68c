namespace MiroRex.Mail
{
	/// <summary>
	/// An observer of the session log. <see cref="Log"/> calls StartLogging when the log is
	/// opened, WriteLog for each line sent or received, and EndLogging when it is closed.
	/// </summary>
	public interface ILogger
	{
		void StartLogging();
		void EndLogging();
		void WriteLog(string line);
	}
}
