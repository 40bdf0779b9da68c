using System;
using System.Collections;

namespace MiroRex.Mail {
	/// <summary>
	/// ConnectionArgs encapsulates the connection arguments for SEND and MAIL functions.
	/// Clients can specify arguments such as whether extended mode is desired,
	/// authentication, receive timeout, logging, and the number of
		/// connection retries desired.
	/// </summary>
	[Serializable()]
	public sealed class ConnectionArgs : IConnectionArgs, IEnumerable {
		[NonSerialized()]
		private Log log;
		private SmtpServerCollection smtpServers; 
		private string logFileName; 
		private bool extendedMode; 
		private bool initialMultilineResponse;
		private int retries; 
		private int receiveTimeout; 
		/// <summary>
		/// Selects which server the per-server properties read and write. It is not range-checked
		/// when set.
		/// </summary>
		private int activeIndex;

		#region Structors
		/// <summary>
		/// Initializes a new instance of the ConnectionArgs object.
		/// </summary>
		public ConnectionArgs() {
			Initialize();
		}

		/// <summary>
		/// Initializes a new instance of the ConnectionArgs object using a
		/// specified host name and port 25, due to the fact that many SMTP
		/// servers use 25 as the default SMTP port.
		/// </summary>
		public ConnectionArgs(string hostName) : this(hostName, 25) {}
	
		/// <summary>
		/// Initializes a new instance of the ConnectionArgs object using a
		/// specified port and the "localhost" for the host name.
		/// </summary>
		public ConnectionArgs(int port) : this("localhost", port) {}

		/// <summary>
		/// Connection arguments structor using only host name and port number
		/// parameters.  UserName and Password properties will default to empty
		/// strings.
		/// </summary>		
		public ConnectionArgs(string hostName, int port) : this(hostName, port, string.Empty, string.Empty) {}
		
		/// <summary>
		/// Initializes a new instance of the ConnectionArgs object.
		/// </summary>
		public ConnectionArgs(string hostName, int port, string userName, string password) 
				: this(new SmtpServer(hostName, port, userName, password)) {}
			
		/// <summary>
		/// Initializes a new instance of the ConnectionArgs object.
		/// </summary>
		public ConnectionArgs(SmtpServer smtpServer) {
			Initialize();
			// Initialize always leaves exactly one default server, so this replaces it with the
			// given one.
			smtpServers[smtpServers.Count - 1] = smtpServer;
		}
		#endregion

		#region Interface
		/// <summary>
		/// Returns the Smtp server at the specified index.
		/// </summary>
		SmtpServer IConnectionArgs.this[int index] { 
			get { 
				if (index >= 0 && index < smtpServers.Count) {
					return smtpServers[index];
				} else {
					throw new ArgumentOutOfRangeException();
				}
			}

			set { 
				// Null is rejected before the index check.
				IOBase.CheckForNull(value);
				if (index >= 0 && index < smtpServers.Count) {
					smtpServers[index] = value;
				} else {
					throw new ArgumentOutOfRangeException();
				}
			}
		}

		/// <summary>
		/// Gets the logger used for logfile generation.
		/// </summary>
		Log IConnectionArgs.Logger {
			get { 
				// The log is not serialized; a copy rebuilds it from the file name.
				if (log == null && logFileName != string.Empty) log = new Log(logFileName);
				return log;
			} 
		}

		/// <summary>
		/// Get/sets the smtp servers collection.
		/// </summary>
		SmtpServerCollection IConnectionArgs.SmtpServers { 
			get { 
				return smtpServers;
			} 

			set { 
				IOBase.CheckForNull(value);
				smtpServers = value;
			} 
		}

		/// <summary>
		/// Gets/sets the smtp server user name.
		/// </summary>
		string IConnectionArgs.UserName { 
			get { 
				// Reads from the active server. An activeIndex outside the list throws from the
				// server collection.
				return smtpServers[activeIndex].UserName;
			} 

			set { 
				IOBase.CheckForNull(value);
				smtpServers[activeIndex].UserName = value;
			} 
		}

		/// <summary>
		/// Gets/sets the smtp server password
		/// </summary>
		string IConnectionArgs.Password { 
			get { 
				return smtpServers[activeIndex].Password;
			} 

			set { 
				IOBase.CheckForNull(value);
				smtpServers[activeIndex].Password = value;
			} 
		}

		/// <summary>
		/// Gets/sets the smtp server host name.
		/// </summary> 
		string IConnectionArgs.HostName { 
			get { 
				return smtpServers[activeIndex].HostName;
			} 

			set { 
				IOBase.CheckForNull(value);
				smtpServers[activeIndex].HostName = value;
			} 
		}

		/// <summary>
		/// Gets/sets the SMTP server port.
		/// </summary>
		int IConnectionArgs.Port { 
			get { 
				return smtpServers[activeIndex].Port;
			} 

			set { 
				smtpServers[activeIndex].Port = value;
			} 
		}
	
		/// <summary>
		/// Specifies whether MAIL should engage the server in extended (ESMTP)
		/// conversation.  MiroRex's MAIL function will automatically determine which 
		/// ESMTP extensions are supported regardless of how the ExtendedMode flag
		/// is set, but unless you set this property to true, the MAIL function
		/// will refrain from making use of some of the extensions (Authentication,
		/// for example).
		/// </summary>
		bool IConnectionArgs.ExtendedMode { 
			get { 
				return extendedMode;
			} 

			set { 
				extendedMode = value;
			} 
		}

		/// <summary>
		/// Gets/sets whether the server's initial response spans multiple lines.
		/// </summary>
		bool IConnectionArgs.InitialMultilineResponse { 
			get { 
				return initialMultilineResponse;
			} 

			set { 
				initialMultilineResponse = value;
			} 
		}
	
		/// <summary>
		/// Gets/sets the filename of the logfile that MAIL should generate.
		/// Default is blank (no logfile generated).
		/// </summary>
		string IConnectionArgs.LogToFileName { 
			get { 
				return logFileName;
			} 

			set { 
				IOBase.CheckForNull(value);
				logFileName = value;
				// A new Log is created on each assignment of a name; an empty name means no log,
				// and Logger returns null, as before the first assignment.
				log = logFileName != string.Empty ? new Log(logFileName) : null;
			} 
		}

		/// <summary>
		/// Gets/sets the connection retries.
		/// </summary>
		int IConnectionArgs.Retries { 
			get { 
				return retries;
			} 

			set { 
				retries = value;
			} 
		}

		/// <summary>
		/// Gets/sets the receive timeout. 
		/// </summary>
		int IConnectionArgs.ReceiveTimeout { 
			get { 
				return receiveTimeout;
			}  
			
			set { 
				receiveTimeout = value;
			} 
		}

		/// <summary>
		/// Gets/sets the active index.
		/// </summary>
		int IConnectionArgs.ActiveIndex { 
			get { 
				return activeIndex;
			}  
			
			set { 
				activeIndex = value;
			} 
		}
		
		/// <summary>
		/// Gets the enumerator.
		/// </summary>
		public IEnumerator GetEnumerator() {
			// The enumerator captures the current collection. Replacing SmtpServers later does not
			// affect an enumerator already in use.
			return new ConnectionArgsEnumerator(smtpServers);
		}
	
		/// <summary>
		/// Resets the connection args state.
		/// </summary>
		void IConnectionArgs.ResetConnectionArgsState() {
			// This resets everything, including replacing the server list with a single default
			// server and clearing the logger.
			Initialize();
		}
		#endregion
		
		#region Privates
		private void Initialize() {
			smtpServers = new SmtpServerCollection();
			// Keeps at least one server in the list so activeIndex 0 is valid after every reset.
			smtpServers.Add(new SmtpServer());
			log = null;
			logFileName = string.Empty;
			extendedMode = false;
			initialMultilineResponse = false;
			retries = 3;
			// The receive timeout default is 20000, and retries default to 3.
			receiveTimeout = 20000;
			activeIndex = 0;
		}

		/// <summary>
		/// ConnectionArgsEnumerator
		/// </summary>
		private sealed class ConnectionArgsEnumerator : IEnumerator {
			private int index; 
			private SmtpServerCollection smtpServers = null;

			#region Private methods
			private ConnectionArgsEnumerator() {} 

			internal ConnectionArgsEnumerator(SmtpServerCollection smtpServers) {
				this.smtpServers = smtpServers;
				// Starts before the first item, so the first MoveNext moves to index 0.
				this.index = -1;
			}
			#endregion

			#region Public methods
			object IEnumerator.Current {
				get { 
					return smtpServers[index];
				}
			}

			void IEnumerator.Reset() {
				index = -1;
			}

			bool IEnumerator.MoveNext() {
				// The count is read on every step, so servers added during enumeration are
				// visited.
				if (++index >= smtpServers.Count) {
					return false;
				} else {
					return true;
				}
			}
			#endregion
		}
		#endregion
	}
}
