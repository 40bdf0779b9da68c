using System;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// Fail safe transfer event args class.
	/// </summary>
	public class FailSafeTransferEventArgs : EventArgs
	{
		/// <summary>
		/// The 1-based number of the attempt that failed.
		/// </summary>
		private int retryNumber;
        /// <summary>
        /// Offset the failed attempt resumed from; 0 if it failed before the offset was found.
        /// </summary>
        private long restartMarker;
		private Exception exception;

		internal FailSafeTransferEventArgs(int retryNumber, long restartMarker, Exception exception)
		{
			this.retryNumber = retryNumber;
            this.restartMarker = restartMarker;
			this.exception = exception;
		}

		/// <summary>
		/// Gets the retry number.
		/// </summary>
		public int RetryNumber
		{
			get {return retryNumber;}
		}

        /// <summary>
        /// Gets the restart marker.
        /// </summary>
        public long RestartMarker
        {
            get {return restartMarker;}
        }

		/// <summary>
		/// Gets the transfer exception.
		/// </summary>
		public Exception Exception
		{
			get {return exception;}
		}
	}
}
