/*
 * Wraps one email message object and one connection-arguments object behind a single component,
 * forwarding most of its properties to one or the other. Sending creates an SmtpMailSender,
 * connects it with the connection arguments and hands it one or more messages. The asynchronous
 * methods run those same Send overloads through delegate BeginInvoke and EndInvoke. Every send
 * overload that takes a message stores it as the current message first, so later property reads
 * see the message last handed in. Client, message and connection arguments can be written as SOAP
 * to a file or a base64 string, and read back through a formatter whose binder limits the types it
 * will build, while a nested wrapper takes a lock on the wrapped client around nearly every
 * forwarded call.
 */
namespace MiroRex.Mail
{
   using System;
   using System.IO;
   using System.ComponentModel;
   using System.Runtime.Serialization;
   using System.Runtime.Serialization.Formatters.Binary;
   using System.Runtime.Serialization.Formatters.Soap;

   /// <summary>
   /// Summary description for SMTPClient.
   /// </summary>
   [Serializable]
   [CLSCompliant(true)]
   public sealed class SmtpClient : Component, ISmtpClient
   {
      #region members
      /// <summary>
      /// Designer container created by InitializeComponent. GetObjectData does not write it, so a
      /// deserialized or cloned client gets a fresh one from the constructor chain.
      /// </summary>
      private Container components           = null;
      /// <summary>
      /// The current message. Subject, Body and the other message properties read and write this
      /// object, and Send, the BeginSend overloads that take a message and the multi-message Send
      /// all replace it. The copy constructor passes on the same reference, so edits made through
      /// either client reach both.
      /// </summary>
      private IEmailMessage emailMessage     = null;
      /// <summary>
      /// Host, port, servers, credentials and logging settings used when connecting. The string and
      /// int constructors build a ConnectionArgs with "localhost" and 25 for whatever was not
      /// passed, e.g. SmtpClient(2525) yields host "localhost" and port 2525. The copy constructor
      /// passes on the source's reference instead of building a new one.
      /// </summary>
      private IConnectionArgs connectionArgs = null;
      /// <summary>
      /// Used only for BeginInvoke and EndInvoke. BeginSend passes it a single message, so it is
      /// bound to Send(IEmailMessage). The constructor recreates it rather than serialization
      /// restoring it.
      /// </summary>
      private BeginSend beginSend;
      /// <summary>
      /// Bound to the Send overload that takes an array of messages. EndSendAll must be given the
      /// IAsyncResult this delegate returned, because EndInvoke rejects one produced by the other
      /// delegate.
      /// </summary>
      private BeginSendAll beginSendAll;
      #endregion

      #region Constructors

      /// <summary>
      /// Initializes a new instance of the <see cref="SmtpClient"></see> class.
      /// </summary>
      public SmtpClient ( IContainer container ) : this ( "localhost", 25 )
      {
         ///
         /// Required designer variable.
         ///
         container.Add ( this );
      }

      /// <summary>
      /// Initializes a new instance of the <see cref="SmtpClient"></see> class.
      /// </summary>
      public SmtpClient () : this ( "localhost", 25 )
      {
      }

      /// <summary>
      /// Initializes a new instance of the <see cref="SmtpClient"></see> class.
      /// </summary>
      public SmtpClient ( SerializationInfo info, StreamingContext context ) : this ( info.GetValue ( "connectionArgs", typeof ( ConnectionArgs ) ) as IConnectionArgs, info.GetValue ( "emailMessage", typeof ( EmailMessage ) ) as IEmailMessage )
      {
      }

      /// <summary>
      /// Initializes a new instance of the <see cref="SmtpClient"></see> class.
      /// </summary>
      public SmtpClient ( SmtpClient smtpClient ) : this ( smtpClient.connectionArgs, smtpClient.emailMessage )
      {
      }

      /// <summary>
      /// Initializes a new instance of the <see cref="SmtpClient"></see> class.
      /// </summary>
      public SmtpClient ( string hostName ) : this ( hostName, 25 )
      {
      }

      /// <summary>
      /// Initializes a new instance of the <see cref="SmtpClient"></see> class.
      /// </summary>
      public SmtpClient ( int port ) : this ( "localhost", port )
      {
      }

      /// <summary>
      /// Initializes a new instance of the <see cref="SmtpClient"></see> class.
      /// </summary>
      public SmtpClient ( string hostName, int port ) : this ( new ConnectionArgs ( hostName, port ) )
      {
      }

      /// <summary>
      /// Initializes a new instance of the <see cref="SmtpClient"></see> class.
      /// </summary>
      public SmtpClient ( IConnectionArgs connectionArgs ) : this ( connectionArgs, new EmailMessage() )
      {
      }

      /// <summary>
      /// Initializes a new instance of the <see cref="SmtpClient"></see> class.
      /// </summary>
      public SmtpClient ( IConnectionArgs connectionArgs, IEmailMessage emailMessage )
      {

         ///
         /// Required designer variable.
         ///
         InitializeComponent ();

         ///
         /// The TCP based connection arguments.
         ///
         this.connectionArgs = connectionArgs;
         ///
         /// The email message.
         ///
         this.emailMessage   = emailMessage;

         ///
         /// Async EndSend callback.
         ///
         beginSend           = new BeginSend ( Send );
         ///
         /// Async EndSendAll callback.
         ///
         beginSendAll        = new BeginSendAll ( Send );

      }

      #endregion

      #region properties

      /// <summary>
      /// indexer.
      /// </summary>
      public SmtpServer this [ int index ]
      {
         get
         {
            // Indexes the server list held by the connection arguments, so index selects an SMTP
            // server, not a message or recipient. Range checking is left to the connection
            // arguments object.
            return connectionArgs [ index ];
         }
         set
         {
            connectionArgs [ index ] = value;
         }
      }

      /// <summary>
      /// FromAddress through RequestReturnReceipt below read and write the current message object
      /// itself, with no copy kept here. Values set before a call to Send(IEmailMessage) or
      /// BeginSend(IEmailMessage) stay on the old message, and after the call the same properties
      /// show the new one.
      /// </summary>
      public string FromAddress
      {
         get
         {
            return emailMessage.FromAddress;
         }
         set
         {
            emailMessage.FromAddress = value;
         }
      }

      public string FromName
      {
         get
         {
            return emailMessage.FromName;
         }
         set
         {
            emailMessage.FromName = value;
         }
      }

      public string ToAddress
      {
         get
         {
            return emailMessage.ToAddress;
         }
         set
         {
            emailMessage.ToAddress = value;
         }
      }

      public string ToName
      {
         get
         {
            return emailMessage.ToName;
         }
         set
         {
            emailMessage.ToName = value;
         }
      }

      /// <summary>
      /// The collection getters return the message's own collection, so adding to the returned
      /// Recipients changes the message that will be sent. The setter replaces the collection
      /// reference on the message.
      /// </summary>
      public EmailAddressCollection Recipients
      {
         get
         {
            return emailMessage.Recipients;
         }
         set
         {
            emailMessage.Recipients = value;
         }
      }

      public EmailAddressCollection BccAddresses
      {
         get
         {
            return emailMessage.BccAddresses;
         }
         set
         {
            emailMessage.BccAddresses = value;
         }
      }

      public EmailAddressCollection CcAddresses
      {
         get
         {
            return emailMessage.CcAddresses;
         }
         set
         {
            emailMessage.CcAddresses = value;
         }
      }

      public AttachmentCollection Attachments
      {
         get
         {
            return emailMessage.Attachments;
         }
         set
         {
            emailMessage.Attachments = value;
         }
      }

      public HeaderCollection Headers
      {
         get
         {
            return emailMessage.Headers;
         }
         set
         {
            emailMessage.Headers = value;
         }
      }

      public string ReturnReceiptTo
      {
         get
         {
            return emailMessage.ReturnReceiptTo;
         }
         set
         {
            emailMessage.ReturnReceiptTo = value;
         }
      }

      public string Subject
      {
         get
         {
            return emailMessage.Subject;
         }
         set
         {
            emailMessage.Subject = value;
         }
      }

      public string Body
      {
         get
         {
            return emailMessage.Body;
         }
         set
         {
            emailMessage.Body = value;
         }
      }

      public string EncryptionKey
      {
         get
         {
            return emailMessage.EncryptionKey;
         }
         set
         {
            emailMessage.EncryptionKey = value;
         }
      }

      public System.Text.Encoding BodyEncoding
      {
         get
         {
            return emailMessage.BodyEncoding;
         }
         set
         {
            emailMessage.BodyEncoding = value;
         }
      }

      public BodyFormat BodyFormat
      {
         get
         {
            return emailMessage.BodyFormat;
         }
         set
         {
            emailMessage.BodyFormat = value;
         }
      }

      public BodyType BodyType
      {
         get
         {
            return emailMessage.BodyType;
         }
         set
         {
            emailMessage.BodyType = value;
         }
      }

      public BodyTransferEncoding BodyTransferEncoding
      {
         get
         {
            return emailMessage.BodyTransferEncoding;
         }
         set
         {
            emailMessage.BodyTransferEncoding = value;
         }
      }

      public MessagePriority Priority
      {
         get
         {
            return emailMessage.Priority;
         }
         set
         {
            emailMessage.Priority = value;
         }
      }

      public bool EncryptMessage
      {
         get
         {
            return emailMessage.EncryptMessage;
         }
         set
         {
            emailMessage.EncryptMessage = value;
         }
      }

      public bool RequestReturnReceipt
      {
         get
         {
            return emailMessage.RequestReturnReceipt;
         }
         set
         {
            emailMessage.RequestReturnReceipt = value;
         }
      }

      /// <summary>
      /// Read-only here. The log comes from the connection arguments, so assigning ConnectionArgs
      /// also changes which log this returns.
      /// </summary>
      public Log Logger
      {
         get
         {
            return connectionArgs.Logger;
         }
      }

      /// <summary>
      /// SmtpServers through ActiveIndex below forward to the current connection arguments object,
      /// so their values change with it whenever ConnectionArgs is assigned.
      /// </summary>
      public SmtpServerCollection SmtpServers
      {
         get
         {
            return connectionArgs.SmtpServers;
         }
         set
         {
            connectionArgs.SmtpServers = value;
         }
      }

      public string UserName
      {
         get
         {
            return connectionArgs.UserName;
         }
         set
         {
            connectionArgs.UserName = value;
         }
      }

      public string Password
      {
         get
         {
            return connectionArgs.Password;
         }
         set
         {
            connectionArgs.Password = value;
         }
      }

      public string HostName
      {
         get
         {
            return connectionArgs.HostName;
         }
         set
         {
            connectionArgs.HostName = value;
         }
      }

      public string LogToFileName
      {
         get
         {
            return connectionArgs.LogToFileName;
         }
         set
         {
            connectionArgs.LogToFileName = value;
         }
      }

      public bool ExtendedMode
      {
         get
         {
            return connectionArgs.ExtendedMode;
         }
         set
         {
            connectionArgs.ExtendedMode = value;
         }
      }

      public bool InitialMultilineResponse
      {
         get
         {
            return connectionArgs.InitialMultilineResponse;
         }
         set
         {
            connectionArgs.InitialMultilineResponse = value;
         }
      }

      public int Port
      {
         get
         {
            return connectionArgs.Port;
         }
         set
         {
            connectionArgs.Port = value;
         }
      }

      public int Retries
      {
         get
         {
            return connectionArgs.Retries;
         }
         set
         {
            connectionArgs.Retries = value;
         }
      }

      public int ReceiveTimeout
      {
         get
         {
            return connectionArgs.ReceiveTimeout;
         }
         set
         {
            connectionArgs.ReceiveTimeout = value;
         }
      }

      public int ActiveIndex
      {
         get
         {
            return connectionArgs.ActiveIndex;
         }
         set
         {
            connectionArgs.ActiveIndex = value;
         }
      }

      /// <summary>
      /// Write-only. It replaces the message used by every message property and by the
      /// parameterless Send and BeginSend. IOBase.CheckForNull is called before the field is
      /// assigned, so if that call throws, the old message stays in place.
      /// </summary>
      public IEmailMessage EmailMessage
      {
         set
         {
            IOBase.CheckForNull ( value );
            emailMessage = value;
         }
      }

      /// <summary>
      /// Write-only. It replaces the object that the indexer, the enumerator, ToString and every
      /// later Connect use. The null check runs before the assignment.
      /// </summary>
      public IConnectionArgs ConnectionArgs
      {
         set
         {
            IOBase.CheckForNull ( value );
            connectionArgs = value;
         }
      }

      #endregion

      #region methods

      /// <summary>
      /// Builds "host:port" from the connection arguments, e.g. HostName "localhost" and Port 25
      /// give "localhost:25". No message data appears in it.
      /// </summary>
      public override string ToString ()
      {
         return string.Format ( "{0}:{1}", HostName, Port );
      }

      /// <summary>
      /// Shorthand for Synchronized(smtpClient, false). The wrapper holds the given client itself,
      /// so changes made through the wrapper and directly on the client affect the same state.
      /// </summary>
      public static ISmtpClient Synchronized ( ISmtpClient smtpClient )
      {
         ///
         /// Returns a synchronized (thread-safe) wrapper for the <see cref="ISmtpClient"></see>.
         ///
         return Synchronized ( smtpClient, false );
      }

      /// <summary>
      /// With deepCopy false, every wrapper built for the same client locks that same object, so
      /// they all take turns. With true, the wrapper holds a separate copy with its own message and
      /// connection arguments, and changes made through it never reach the original.
      /// </summary>
      public static ISmtpClient Synchronized ( ISmtpClient smtpClient, bool deepCopy )
      {
         ///
         /// Returns a synchronized (thread-safe) wrapper for the <see cref="ISmtpClient"></see>.
         ///

         if ( !deepCopy )
         {
            return new SyncSmtpClient ( smtpClient );
         }
         else
         {
            // For an SmtpClient, Clone does a binary round trip, so the wrapped copy holds no
            // message or connection object in common with smtpClient.
            return new SyncSmtpClient ( smtpClient.Clone () as ISmtpClient );
         }

      }

      /// <summary>
      /// Wraps this instance without copying, so the wrapper and this client use one message and
      /// one connection-arguments object between them.
      /// </summary>
      public ISmtpClient Synchronized ()
      {
         ///
         /// Returns a synchronized (thread-safe) wrapper for the <see cref="ISmtpClient"></see>.
         ///
         return Synchronized ( this );
      }

      /// <summary>
      /// Passes this as the client. With deepCopy true the wrapper holds a clone, and calls made
      /// directly on this instance are then outside the wrapper's lock.
      /// </summary>
      public ISmtpClient Synchronized ( bool deepCopy )
      {
         ///
         /// Returns a synchronized (thread-safe) wrapper for the <see cref="ISmtpClient"></see>.
         ///
         return Synchronized ( this, deepCopy );
      }

      /// <summary>
      /// Sends whatever message is currently stored by way of Send(IEmailMessage), which opens and
      /// closes its own connection.
      /// </summary>
      public void Send ()
      {
         /// 
         /// This is a blocking call. For a non-blocking version of this method
         /// see <see cref="BeginSend()"></see>.
         /// 
         /// Sends an email to one destination.
         /// 
         /// For details on the destination header, see <see cref="Headers"></see> and 
         /// <see cref="DestinationHeader"></see>.
         /// 

         Send ( emailMessage );
      }

      /// <summary>
      /// Opens one connection per call. A new SmtpMailSender is connected with the current
      /// connection arguments and sends this single message, and the using block disposes it
      /// whether the send succeeds or throws.
      /// </summary>
      public void Send ( IEmailMessage emailMessage )
      {
         /// 
         /// This is a blocking call. For a non-blocking version of this method
         /// see <see cref="BeginSend()"></see>.
         /// 
         /// Sends an email.
         /// The type of connection used is based on the value of <see cref="ExtendedMode"></see>:
         /// 
         /// True     = ESMTP/EHLO for extended smtp support e.g. 8BITMIME, HELP, PIPELINING etc
         /// False    = SMTP/HELO
         /// 
         /// For details on the destination header, see <see cref="Headers"></see> and 
         /// <see cref="DestinationHeader"></see>.
         /// 

         /// 
         /// Check for null.
         /// 
         IOBase.CheckForNull ( emailMessage );
         // Assigned before connecting, so after the call, whether it succeeds or not, Subject,
         // Body and the other message properties read this message.
         this.emailMessage = emailMessage;

         // Dispose at the end of the using block runs even when Connect or SendMessage throws. The
         // exception still reaches the caller, or EndSend when this runs through BeginSend.
         using ( SmtpMailSender smtpSender = new SmtpMailSender () )
         {

            ///
            /// Connect.
            ///
            smtpSender.Connect ( connectionArgs );

            ///
            /// Send the mail.
            ///
            smtpSender.SendMessage ( emailMessage );

         }

      }

      /// <summary>
      /// Unlike Send(IEmailMessage), all messages go over one connection: the sender connects once,
      /// then sends each message in array order. If one SendMessage throws, the rest of the array
      /// is not sent, and the stored message is the one that failed.
      /// </summary>
      public void Send ( params IEmailMessage [] emailMessages )
      {
         ///
         /// This is a blocking call. For a non-blocking version of this method
         /// see <see cref="BeginSendAll(IEmailMessage[])"></see>.
         ///
         /// Sends all email messages. Note, each <paramref name="emailMessages"></paramref> must
         /// all contain the same number of SMTP servers. For example, if <see cref="IConnectionArgs.ActiveIndex"></see>
         /// is equal to 1 and email message #1 has 1 SMTP server and email message #2 has 
         /// 2 SMTP servers then an exception will be thrown because <paramref name="emailMessages"></paramref>
         /// must contain the same amount of SMTP servers that the transport <see cref="IConnectionArgs"></see>
         /// contains. See <see cref="IConnectionArgs.SmtpServers"></see>.
         /// 
         /// The type of connection used is based on the value of <see cref="ExtendedMode"></see>:
         /// 
         /// True     = ESMTP/EHLO for extended smtp support e.g. 8BITMIME, HELP, PIPELINING etc
         /// False    = SMTP/HELO
         /// 
         /// For details on the destination header, see <see cref="Headers"></see> and 
         /// <see cref="DestinationHeader"></see>.
         /// 

         /// 
         /// Check for null.
         /// 
         IOBase.CheckForNull ( emailMessages );
         // An empty array returns before any connection is opened, and the stored message keeps
         // its previous value.
         if ( emailMessages.Length == 0 )
            return;

         // Connect is called once, before the loop, and every message then goes through this same
         // sender.
         using ( SmtpMailSender smtpSender = new SmtpMailSender () )
         {

            ///
            /// Connect.
            ///
            smtpSender.Connect ( connectionArgs );

            ///
            /// Send all mail messages.
            ///
            foreach ( IEmailMessage email in emailMessages )
            {
               // Updated for each message, so when the loop finishes the stored message is the
               // last element, e.g. sending [a, b, c] leaves c as the current message.
               emailMessage = email;
               smtpSender.SendMessage ( email );
            }

         }

      }

      /// <summary>
      /// Starts sending the currently stored message on a delegate worker with no callback or
      /// state. Finish it with EndSend.
      /// </summary>
      public IAsyncResult BeginSend ()
      {
         ///
         /// Non-blocking call. For a blocking call see <see cref="Send()"></see>.
         ///
         /// Starts an async email connection. This allows the 
         /// application to be more responsive. The SMTP connection
         /// is done by using a worker thread. 
         ///
         /// For more info refer to <see cref="Send()"></see>.
         ///
         return BeginSend ( null, null );
      }

      /// <summary>
      /// Stores the message on the calling thread before queuing the send, so the worker sends this
      /// message and the client's message properties already show it when BeginSend returns.
      /// </summary>
      public IAsyncResult BeginSend ( IEmailMessage emailMessage )
      {
         ///
         /// Non-blocking call. For a blocking call see <see cref="Send()"></see>.
         ///
         /// Starts an async email connection. This allows the 
         /// application to be more responsive. The SMTP connection
         /// is done by using a worker thread. 
         ///
         /// For more info refer to <see cref="Send()"></see>.
         ///
         IOBase.CheckForNull ( emailMessage );
         this.emailMessage = emailMessage;
         return BeginSend ( null, null );
      }

      /// <summary>
      /// BeginInvoke reads the emailMessage field now, on the calling thread, so assigning a
      /// different message later does not change what this call sends, though edits to the same
      /// message object still can. The worker runs Send(IEmailMessage), which assigns the field
      /// again, and any exception from the send is held until EndSend receives the returned
      /// IAsyncResult.
      /// </summary>
      public IAsyncResult BeginSend ( AsyncCallback callback, object state )
      {
         ///
         /// Non-blocking call. For a blocking call see <see cref="Send()"></see>.
         ///
         /// Starts an async email connection. This allows the 
         /// application to be more responsive. The SMTP connection
         /// is done by using a worker thread. 
         ///
         /// For more info refer to <see cref="Send()"></see>.
         ///
         return beginSend.BeginInvoke ( emailMessage, callback, state  );
      }

      /// <summary>
      /// Stores emailMessage as the current message, then starts the send like the two-argument
      /// BeginSend. The callback runs on the worker once Send finishes.
      /// </summary>
      public IAsyncResult BeginSend ( AsyncCallback callback, object state, IEmailMessage emailMessage )
      {
         ///
         /// Non-blocking call. For a blocking call see <see cref="Send()"></see>.
         ///
         /// Starts an async email connection. This allows the 
         /// application to be more responsive. The SMTP connection
         /// is done by using a worker thread. 
         ///
         /// For more info refer to <see cref="Send()"></see>.
         ///
         IOBase.CheckForNull ( emailMessage );
         this.emailMessage = emailMessage;
         return BeginSend ( callback, state );
      }

      /// <summary>
      /// Blocks until the send started by BeginSend finishes. An exception thrown by Send on the
      /// worker is raised by EndInvoke and passed on here. Each IAsyncResult from this client's
      /// BeginSend should be ended exactly once.
      /// </summary>
      public void EndSend ( IAsyncResult ar )
      {
         try
         {
            beginSend.EndInvoke ( ar );
         }
         catch ( Exception e )
         {
            throw e;
         }
      }

      /// <summary>
      /// Shorthand for the three-argument BeginSendAll with no callback or state.
      /// </summary>
      public IAsyncResult BeginSendAll ( params IEmailMessage [] emailMessages )
      {
         ///
         /// This is a non-blocking method. For blocking methods see <see cref="Send()"></see> and <see cref="Send(IEmailMessage[])"></see>.
         ///
         /// Sends an email to multiple destinations over a single TCP connection. For whom an email is sent to is defined by
         /// <paramref name="emailMessages"></paramref>.
         ///
         /// Note, all <paramref name="emailMessages"></paramref> must all contain the same number of SMTP servers.
         /// For example, if <see cref="IConnectionArgs.ActiveIndex"></see> is equal to 1 and email message #1 has
         /// 1 SMTP server and email message #2 has 2 SMTP servers then an exception will be thrown because
         /// <paramref name="emailMessages"></paramref> must contain the same amount of SMTP servers that the transport
         /// <see cref="IConnectionArgs"></see> contains. See <see cref="IConnectionArgs.SmtpServers"></see>.
         ///
         /// The type of connection used is based on the value of <see cref="ExtendedMode"></see>:
         ///
         /// True   = ESMTP/EHLO for extended smtp support e.g. 8BITMIME, HELP, PIPELINING etc
         /// False  = SMTP/HELO
         ///
         /// For details on the destination header, see <see cref="Headers"></see> and
         /// <see cref="DestinationHeader"></see>.
         ///
         return BeginSendAll ( null, null, emailMessages );
      }

      /// <summary>
      /// Queues the array reference itself, so changing its elements before the worker reaches them
      /// changes what is sent. The worker runs Send(params IEmailMessage[]), which updates the
      /// stored message as it goes, so message properties read during the batch can show any
      /// message in it.
      /// </summary>
      public IAsyncResult BeginSendAll ( AsyncCallback callback, object state, params IEmailMessage [] emailMessages )
      {
         ///
         /// This is a non-blocking method. For blocking methods see <see cref="Send()"></see> and <see cref="Send(IEmailMessage[])"></see>
         /// and <see cref="Send(IEmailMessage)"></see>.
         ///
         /// Sends an email to multiple destinations over a single TCP connection. For whom an email is sent to is defined by
         /// <paramref name="emailMessages"></paramref>.
         ///
         /// Note, all <paramref name="emailMessages"></paramref> must all contain the same number of SMTP servers.
         /// For example, if ActiveIndex is equal to 1 and email message #1 has 1 SMTP server and email message #2 has 
         /// 2 SMTP servers then an exception will be thrown because <paramref name="emailMessages"></paramref> must
         /// contain the same amount of SMTP servers that the transport ConnectionArgs contains. See <see cref="IConnectionArgs.SmtpServers"></see>.
         ///
         return beginSendAll.BeginInvoke ( emailMessages, callback, state );
      }

      /// <summary>
      /// Waits for the batch started by BeginSendAll and passes on any exception raised on the
      /// worker, including the one from the null check on the array.
      /// </summary>
      public void EndSendAll ( IAsyncResult ar )
      {
         try
         {
            beginSendAll.EndInvoke ( ar );
         }
         catch ( Exception e )
         {
            throw e;
         }
      }

      /// <summary>
      /// Acts on the currently stored message, so right after a send it resets the message just
      /// sent.
      /// </summary>
      public void ResetMailMessageState ()
      {
         emailMessage.ResetMailMessageState ();
      }

      /// <summary>
      /// Acts on the current connection arguments, which are also the ones the next Connect will
      /// use.
      /// </summary>
      public void ResetConnectionArgsState ()
      {
         connectionArgs.ResetConnectionArgsState ();
      }

      /// <summary>
      /// Enumerates the connection arguments, so a foreach over this client walks what that object
      /// yields, not the message's recipients.
      /// </summary>
      public System.Collections.IEnumerator GetEnumerator ()
      {
         return connectionArgs.GetEnumerator ();
      }

      /// <summary>
      /// Stores only the message and the connection arguments. The serialization constructor reads
      /// these two keys back, asks for ConnectionArgs and EmailMessage, and casts with as, so the
      /// key strings here and in that constructor must match. The delegates and container are
      /// rebuilt by the constructor chain.
      /// </summary>
      public void GetObjectData ( SerializationInfo info, StreamingContext context )
      {
         info.AddValue ( "emailMessage", emailMessage );
         info.AddValue ( "connectionArgs", connectionArgs );
      }

      /// <summary>
      /// Writes this client as SOAP to a file, replacing any existing file of that name.
      /// </summary>
      public void SerializeSmtpClient ( string fileName )
      {
         SerializeSmtpClient ( fileName, this );
      }

      /// <summary>
      /// Serializes the client that is passed in, not necessarily this one. FileMode.Create
      /// overwrites an existing file, and FileShare.None refuses other handles while writing. The
      /// file can be read back with DeserializeSmtpClient(fileName, false).
      /// </summary>
      public void SerializeSmtpClient ( string fileName, ISmtpClient smtpClient )
      {

         using  ( FileStream fileStream = new FileStream ( fileName, FileMode.Create, FileAccess.Write, FileShare.None ) )
         {
            new SoapFormatter ().Serialize ( fileStream, smtpClient );
         }

      }

      public string SerializeSmtpClient ()
      {
         return SerializeSmtpClient ( this );
      }

      /// <summary>
      /// Produces the inline form: the SOAP bytes encoded as base64 text, which
      /// DeserializeSmtpClient accepts when inline is true.
      /// </summary>
      public string SerializeSmtpClient ( ISmtpClient smtpClient )
      {

         using ( MemoryStream memStream = new MemoryStream () )
         {

            new SoapFormatter ().Serialize ( memStream, smtpClient );

            // ToArray copies every written byte regardless of the stream position, so no Seek is
            // needed before encoding.
            return Convert.ToBase64String ( memStream.ToArray () );

         }

      }

      /// <summary>
      /// With inline false, source is a file path; with true, it is the base64 text from the string
      /// overload. Either way the bytes go through the restricted SOAP formatter, which throws
      /// SerializationException at the first type its binder refuses. If the object read is not an
      /// ISmtpClient, the as cast returns null instead of throwing.
      /// </summary>
      public ISmtpClient DeserializeSmtpClient ( string source, bool inline )
      {

         ISmtpClient smtpClient;
         
         if ( !inline )
         {
            // FileShare.None asks for the file unshared, so the open fails if another handle
            // already holds it.
            using ( FileStream fileStream = new FileStream ( source, FileMode.Open, FileAccess.Read, FileShare.None ) )
            {
               smtpClient = LibraryTypeBinder.NewFormatter ().Deserialize ( fileStream ) as ISmtpClient;
            }
         }
         else
         {
            MemoryStream memStream = new MemoryStream ();
            try
            {
                     
               // Convert.FromBase64String throws FormatException for text that is not valid
               // base64, before anything is deserialized.
               byte [] buffer = Convert.FromBase64String ( source );
               memStream.Write ( buffer, 0, buffer.Length );
               // Write leaves the position at the end of the data. Rewinding lets Deserialize
               // start at the first byte instead of finding nothing left to read.
               memStream.Seek ( 0, SeekOrigin.Begin );

               smtpClient = LibraryTypeBinder.NewFormatter ().Deserialize ( memStream ) as ISmtpClient;
            }
            finally
            {
               if ( memStream != null )
                  memStream.Dispose ();
            }
         }

         return smtpClient;

      }

      /// <summary>
      /// Writes the current message, that is, the last one handed to a send method or to
      /// EmailMessage.
      /// </summary>
      public void SerializeEmailMessage ( string fileName )
      {
         SerializeEmailMessage ( fileName, emailMessage );
      }

      /// <summary>
      /// Uses the same file handling as SerializeSmtpClient: an existing file is overwritten, and
      /// DeserializeEmailMessage(fileName, false) reads it back.
      /// </summary>
      public void SerializeEmailMessage ( string fileName, IEmailMessage emailMessage )
      {

         using ( FileStream fileStream = new FileStream ( fileName, FileMode.Create, FileAccess.Write, FileShare.None ) )
         {
            new SoapFormatter ().Serialize ( fileStream, emailMessage );
         }

      }

      public string SerializeEmailMessage ()
      {
         return SerializeEmailMessage ( emailMessage );
      }

      /// <summary>
      /// Base64 of the SOAP bytes, the inline form that DeserializeEmailMessage accepts with inline
      /// true.
      /// </summary>
      public string SerializeEmailMessage ( IEmailMessage emailMessage )
      {

         using ( MemoryStream memStream = new MemoryStream () )
         {

            new SoapFormatter ().Serialize ( memStream, emailMessage );

            return Convert.ToBase64String ( memStream.ToArray () );

         }

      }

      /// <summary>
      /// Mirrors DeserializeSmtpClient for a message: a file path or base64 text depending on
      /// inline, the same binder, and null when the object read is not an IEmailMessage. The result
      /// is only returned. It does not replace the stored message unless it is passed to
      /// EmailMessage or to a send method.
      /// </summary>
      public IEmailMessage DeserializeEmailMessage ( string source, bool inline )
      {

         IEmailMessage emailMessage;
         
         if ( !inline )
         {
            using ( FileStream fileStream = new FileStream ( source, FileMode.Open, FileAccess.Read, FileShare.None ) )
            {
               emailMessage = LibraryTypeBinder.NewFormatter ().Deserialize ( fileStream ) as IEmailMessage;
            }
         }
         else
         {
            MemoryStream memStream = new MemoryStream ();
            try
            {
                     
               byte [] buffer = Convert.FromBase64String ( source );
               memStream.Write ( buffer, 0, buffer.Length );
               memStream.Seek ( 0, SeekOrigin.Begin );

               emailMessage = LibraryTypeBinder.NewFormatter ().Deserialize ( memStream ) as IEmailMessage;
            }
            finally
            {
               if ( memStream != null )
                  memStream.Dispose ();
            }
         }

         return emailMessage;

      }

      /// <summary>
      /// Writes the current connection arguments, the ones the next Connect would use.
      /// </summary>
      public void SerializeConnectionArgs ( string fileName )
      {
         SerializeConnectionArgs ( fileName, connectionArgs );
      }

      public string SerializeConnectionArgs ()
      {
         return SerializeConnectionArgs ( connectionArgs );
      }

      /// <summary>
      /// Inline form of the connection arguments, read back by DeserializeConnectionArgs with
      /// inline true.
      /// </summary>
      public string SerializeConnectionArgs ( IConnectionArgs connectionArgs )
      {

         using ( MemoryStream memStream = new MemoryStream () )
         {

            new SoapFormatter ().Serialize ( memStream, connectionArgs );

            return Convert.ToBase64String ( memStream.ToArray () );

         }

      }


      /// <summary>
      /// An existing file of that name is overwritten.
      /// </summary>
      public void SerializeConnectionArgs ( string fileName, IConnectionArgs connectionArgs )
      {

         using  ( FileStream fileStream = new FileStream ( fileName, FileMode.Create, FileAccess.Write, FileShare.None ) )
         {
            new SoapFormatter ().Serialize ( fileStream, connectionArgs );
         }

      }

      /// <summary>
      /// Follows the same pattern as the other two deserialize methods. The result is returned but
      /// not installed, so assign it through ConnectionArgs before sending with it.
      /// </summary>
      public IConnectionArgs DeserializeConnectionArgs ( string source, bool inline )
      {

         IConnectionArgs connectionArgs;
         
         if ( !inline )
         {
            using ( FileStream fileStream = new FileStream ( source, FileMode.Open, FileAccess.Read, FileShare.None ) )
            {
               connectionArgs = LibraryTypeBinder.NewFormatter ().Deserialize ( fileStream ) as IConnectionArgs;
            }
         }
         else
         {
            MemoryStream memStream = new MemoryStream ();
            try
            {
                     
               byte [] buffer = Convert.FromBase64String ( source );
               memStream.Write ( buffer, 0, buffer.Length );
               memStream.Seek ( 0, SeekOrigin.Begin );

               connectionArgs = LibraryTypeBinder.NewFormatter ().Deserialize ( memStream ) as IConnectionArgs;
            }
            finally
            {
               if ( memStream != null )
                  memStream.Dispose ();
            }
         }

         return connectionArgs;

      }

      /// <summary>
      /// Makes a deep copy by a binary round trip. GetObjectData writes the message and connection
      /// arguments, and the serialization constructor builds a new client, with fresh delegates and
      /// a fresh container, around the deserialized copies.
      /// </summary>
      public object Clone ()
      {

         using ( MemoryStream memStream = new MemoryStream () )
         {

            BinaryFormatter formatter = new BinaryFormatter ();
            // The formatter passes this context to every GetObjectData call and serialization
            // constructor in the graph, so a type that checks it can tell a clone from saving to a
            // file or string.
            formatter.Context         = new StreamingContext ( StreamingContextStates.Clone );

            formatter.Serialize ( memStream, this );
            // Rewinds so Deserialize reads what Serialize has just written.
            memStream.Seek ( 0, SeekOrigin.Begin );

            // This formatter has no binder. It reads back only the bytes written a moment earlier
            // in this method.
            return formatter.Deserialize ( memStream );

         }

      }
      #endregion

      #region private methods

      /// <summary>
      /// Called first in the last constructor, so every construction path, including
      /// deserialization and copying, gets its own container.
      /// </summary>
      private void InitializeComponent () 
      {
         ///
         /// Required method for Designer support - do not modify
         /// the contents of this method with the code editor.
         ///
         components = new Container ();
      }

      /// <summary>
      /// Lets the deserialize methods build only the types that a serialized client, message or
      /// connection arguments hold: the library's own types and, from mscorlib, strings, arrays,
      /// ArrayList and the System.Text encodings. Any other type in the source is refused.
      /// </summary>
      sealed class LibraryTypeBinder : SerializationBinder
      {
         /// <summary>
         /// The SoapFormatter every deserialize method reads with.
         /// </summary>
         internal static SoapFormatter NewFormatter ()
         {
            // A new binder for each formatter. The binder keeps no state, so every deserialize
            // call checks types the same way.
            return new SoapFormatter () { Binder = new LibraryTypeBinder () };
         }

         /// <summary>
         /// Resolves each type named in the SOAP stream and either returns it or throws, so
         /// deserialization stops at the first refused type. Array, pointer and by-ref types are
         /// judged by their innermost element type.
         /// </summary>
         public override Type BindToType ( string assemblyName, string typeName )
         {
            // With throwOnError false, GetType returns null for an unknown name. That null fails
            // every check below and ends in the exception, so a misspelt type name is refused
            // rather than bound.
            Type type = Type.GetType ( typeName + ", " + assemblyName, false );
            Type element = type;

            // Peels off element types until a plain type remains, e.g. System.String[][] becomes
            // System.String, so an array passes exactly when its element type does.
            while ( element != null && element.HasElementType )
               element = element.GetElementType ();

            // Accepts any type from the assembly that contains SmtpClient, and arrays of such
            // types.
            if ( element != null && element.Assembly == typeof ( SmtpClient ).Assembly )
               return type;

            // From the core library, the assembly that holds object, only these pass: primitive
            // types such as Int32 or Boolean, string, object, ArrayList, and types whose namespace
            // is exactly System.Text, e.g. UTF8Encoding. Generic collections and core-library
            // types such as Hashtable reach the throw, as does every type from any other assembly.
            if ( element != null && element.Assembly == typeof ( object ).Assembly &&
               ( element.IsPrimitive || element == typeof ( string ) || element == typeof ( object ) ||
               element == typeof ( System.Collections.ArrayList ) || element.Namespace == "System.Text" ) )
               return type;

            // The message names the refused type but not its assembly.
            throw new SerializationException ( "Type " + typeName + " is not allowed here." );
         }
      }

      #endregion

      #region SyncSmtpClient

      /// <summary>
      /// Thread-safe <see cref="ISmtpClient"></see> class.
      /// </summary>
      [Serializable]
      sealed class SyncSmtpClient : ISmtpClient
      {

         #region members

         /// <summary>
         /// The one object every member forwards to, and also the lock object. lock(smtpClient)
         /// locks this instance itself, so every wrapper around it, and any other code that locks
         /// the same client, takes turns.
         /// </summary>
         ISmtpClient smtpClient        = null;
         #endregion

         #region constructors

         /// <summary>
         /// Stores the client reference without copying it or checking for null.
         /// </summary>
         internal SyncSmtpClient ( ISmtpClient smtpClient )
         {
            this.smtpClient = smtpClient;
         }

         ///
         /// no others
         ///
         private SyncSmtpClient () {}

         #endregion

         #region properties

         /// <summary>
         /// Every forwarding member below follows the same pattern: take the client's monitor, make
         /// one call on the client, then release it. The lock covers only that single call, so
         /// reading Port and then setting it from the result takes two separate locks and is not
         /// one atomic step.
         /// </summary>
         SmtpServer IConnectionArgs.this [ int index ]
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient [ index ];
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient [ index ]  = value;
               }
            }
         }

         string IEmailMessage.FromAddress
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.FromAddress;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.FromAddress  = value;
               }
            }
         }

         string IEmailMessage.FromName
         {
            get
            {
            lock ( smtpClient )
            {
               return smtpClient.FromName;
            }

            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.FromName  = value;
               }
            }
         }

         string IEmailMessage.ToAddress
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.ToAddress;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.ToAddress  = value;
               }
            }
         }

         string IEmailMessage.ToName
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.ToName;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.ToName  = value;
               }
            }
         }

         /// <summary>
         /// The lock covers only fetching the collection reference. Adding to or enumerating the
         /// returned collection afterwards runs with no lock held.
         /// </summary>
         EmailAddressCollection IEmailMessage.Recipients
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.Recipients;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.Recipients  = value;
               }
            }
         }

         EmailAddressCollection IEmailMessage.BccAddresses
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.BccAddresses;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.BccAddresses  = value;
               }
            }
         }

         EmailAddressCollection IEmailMessage.CcAddresses
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.CcAddresses;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.CcAddresses  = value;
               }
            }
         }

         AttachmentCollection IEmailMessage.Attachments
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.Attachments;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.Attachments  = value;
               }
            }
         }

         HeaderCollection IEmailMessage.Headers
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.Headers;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.Headers  = value;
               }
            }
         }

         string IEmailMessage.ReturnReceiptTo
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.ReturnReceiptTo;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.ReturnReceiptTo  = value;
               }
            }
         }

         string IEmailMessage.Subject
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.Subject;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.Subject  = value;
               }
            }
         }

         string IEmailMessage.Body
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.Body;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.Body  = value;
               }
            }
         }

         string IEmailMessage.EncryptionKey
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.EncryptionKey;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.EncryptionKey  = value;
               }
            }
         }

         System.Text.Encoding IEmailMessage.BodyEncoding
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.BodyEncoding;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.BodyEncoding  = value;
               }
            }
         }

         BodyFormat IEmailMessage.BodyFormat
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.BodyFormat;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.BodyFormat  = value;
               }
            }
         }

         BodyType IEmailMessage.BodyType
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.BodyType;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.BodyType  = value;
               }
            }
         }

         BodyTransferEncoding IEmailMessage.BodyTransferEncoding
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.BodyTransferEncoding;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.BodyTransferEncoding  = value;
               }
            }
         }

         MessagePriority IEmailMessage.Priority
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.Priority;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.Priority  = value;
               }
            }
         }

         bool IEmailMessage.EncryptMessage
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.EncryptMessage;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.EncryptMessage  = value;
               }
            }
         }

         bool IEmailMessage.RequestReturnReceipt
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.RequestReturnReceipt;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.RequestReturnReceipt  = value;
               }
            }
         }

         /// <summary>
         /// The log object is returned under the lock, but writing to it afterwards happens outside
         /// it.
         /// </summary>
         Log IConnectionArgs.Logger
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.Logger;
               }
            }
         }

         /// <summary>
         /// As with the message collections, changes made to the returned server collection happen
         /// after the lock is released.
         /// </summary>
         SmtpServerCollection IConnectionArgs.SmtpServers
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.SmtpServers;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.SmtpServers  = value;
               }
            }
         }

         string IConnectionArgs.UserName
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.UserName;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.UserName  = value;
               }
            }
         }

         string IConnectionArgs.Password
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.Password;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.Password  = value;
               }
            }
         }

         string IConnectionArgs.HostName
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.HostName;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.HostName  = value;
               }
            }
         }

         string IConnectionArgs.LogToFileName
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.LogToFileName;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.LogToFileName  = value;
               }
            }
         }

         bool IConnectionArgs.ExtendedMode
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.ExtendedMode;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.ExtendedMode  = value;
               }
            }
         }

         bool IConnectionArgs.InitialMultilineResponse
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.InitialMultilineResponse;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.InitialMultilineResponse  = value;
               }
            }
         }

         int IConnectionArgs.Port
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.Port;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.Port  = value;
               }
            }
         }

         int IConnectionArgs.Retries
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.Retries;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.Retries  = value;
               }
            }
         }

         int IConnectionArgs.ReceiveTimeout
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.ReceiveTimeout;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.ReceiveTimeout  = value;
               }
            }
         }

         int IConnectionArgs.ActiveIndex
         {
            get
            {
               lock ( smtpClient )
               {
                  return smtpClient.ActiveIndex;
               }
            }
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.ActiveIndex  = value;
               }
            }
         }

         /// <summary>
         /// Because the swap happens under the same lock as every forwarded call, a call already
         /// running on another thread finishes with the old object before the new one is installed.
         /// </summary>
         IEmailMessage ISmtpClient.EmailMessage
         {
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.EmailMessage = value;
               }
            }
         }

         IConnectionArgs ISmtpClient.ConnectionArgs
         {
            set
            {
               lock ( smtpClient )
               {
                  smtpClient.ConnectionArgs = value;
               }
            }
         }
         #endregion

         #region methods

         /// <summary>
         /// Not locked. It forwards straight to the client's ToString.
         /// </summary>
         public override string ToString ()
         {
             return smtpClient.ToString ();
         }

         /// <summary>
         /// The lock is held for the whole blocking SMTP session, so other wrapper calls on this
         /// client wait until the message has been sent or the send has failed.
         /// </summary>
         void ISmtpClient.Send ()
         {
            lock ( smtpClient )
            {
               smtpClient.Send ();
            }
         }

         void ISmtpClient.Send ( IEmailMessage emailMessage )
         {
            lock ( smtpClient )
            {
               smtpClient.Send ( emailMessage );
            }
         }

         void ISmtpClient.Send ( params IEmailMessage [] emailMessages )
         {
            lock ( smtpClient )
            {
               smtpClient.Send ( emailMessages );
            }
         }

         /// <summary>
         /// The lock is held only while the work is queued. The Send that runs on the worker takes
         /// no lock from this wrapper, so wrapper calls can interleave with the background send.
         /// </summary>
         IAsyncResult ISmtpClient.BeginSend ()
         {
            lock ( smtpClient )
            {
               return smtpClient.BeginSend ();
            }
         }

         IAsyncResult ISmtpClient.BeginSend ( IEmailMessage emailMessage )
         {
            lock ( smtpClient )
            {
               return smtpClient.BeginSend ( emailMessage );
            }
         }

         IAsyncResult ISmtpClient.BeginSend ( AsyncCallback callback, object state )
         {
            lock ( smtpClient )
            {
               return smtpClient.BeginSend ( callback, state );
            }
         }

         IAsyncResult ISmtpClient.BeginSend ( AsyncCallback callback, object state, IEmailMessage emailMessage )
         {
            lock ( smtpClient )
            {
               return smtpClient.BeginSend ( callback, state, emailMessage );
            }
         }

         /// <summary>
         /// EndSend blocks until the background send finishes, and it does so while holding the
         /// lock, so every other wrapper call on this client waits for that send too.
         /// </summary>
         void ISmtpClient.EndSend ( IAsyncResult ar )
         {
            lock ( smtpClient )
            {
               smtpClient.EndSend ( ar );
            }
         }

         IAsyncResult ISmtpClient.BeginSendAll ( params IEmailMessage [] emailMessages )
         {
            lock ( smtpClient )
            {
               return smtpClient.BeginSendAll ( emailMessages );
            }
         }

         IAsyncResult ISmtpClient.BeginSendAll ( AsyncCallback callback, object state, IEmailMessage [] emailMessages )
         {
            lock ( smtpClient )
            {
               return smtpClient.BeginSendAll ( callback, state, emailMessages );
            }
         }

         void ISmtpClient.EndSendAll ( IAsyncResult ar )
         {
            lock ( smtpClient )
            {
               smtpClient.EndSendAll ( ar );
            }
         }

         void IEmailMessage.ResetMailMessageState ()
         {
            lock ( smtpClient )
            {
               smtpClient.ResetMailMessageState ();
            }
         }

         void IConnectionArgs.ResetConnectionArgsState ()
         {
            lock ( smtpClient )
            {
               smtpClient.ResetConnectionArgsState ();
            }
         }

         /// <summary>
         /// The enumerator is created under the lock, but moving through it happens after the lock
         /// is released.
         /// </summary>
         System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator ()
         {
            lock ( smtpClient )
            {
               return smtpClient.GetEnumerator ();
            }
         }

         /// <summary>
         /// Forwards so that serializing the wrapper writes the wrapped client's message and
         /// connection arguments under the same two keys.
         /// </summary>
         void ISerializable.GetObjectData ( SerializationInfo info, StreamingContext context )
         {
            lock ( smtpClient )
            {
               smtpClient.GetObjectData ( info, context );
            }
         }

         void ISmtpClient.SerializeSmtpClient ( string fileName )
         {
            lock ( smtpClient )
            {
               smtpClient.SerializeSmtpClient ( fileName );
            }
         }

         /// <summary>
         /// The parameter hides the field, so this.smtpClient is both the lock and the target,
         /// while the parameter is the client actually written to the file.
         /// </summary>
         void ISmtpClient.SerializeSmtpClient ( string fileName, ISmtpClient smtpClient )
         {
            lock ( this.smtpClient )
            {
               this.smtpClient.SerializeSmtpClient ( fileName, smtpClient );
            }
         }

         string ISmtpClient.SerializeSmtpClient ()
         {
            lock ( smtpClient )
            {
               return smtpClient.SerializeSmtpClient ();
            }
         }

         string ISmtpClient.SerializeSmtpClient ( ISmtpClient smtpClient )
         {
            lock ( this.smtpClient )
            {
               return this.smtpClient.SerializeSmtpClient ( smtpClient );
            }
         }

         /// <summary>
         /// Not locked. In SmtpClient's implementation, deserializing reads only from source and
         /// never touches the client's message or connection arguments.
         /// </summary>
         ISmtpClient ISmtpClient.DeserializeSmtpClient ( string source, bool inline )
         {
            return smtpClient.DeserializeSmtpClient ( source, inline );
         }

         void ISmtpClient.SerializeEmailMessage ( string fileName )
         {
            lock ( smtpClient )
            {
               smtpClient.SerializeEmailMessage ( fileName );
            }
         }

         void ISmtpClient.SerializeEmailMessage ( string fileName, IEmailMessage emailMessage )
         {
            lock ( smtpClient )
            {
               smtpClient.SerializeEmailMessage ( fileName, emailMessage );
            }
         }

         string ISmtpClient.SerializeEmailMessage ()
         {
            lock ( smtpClient )
            {
               return smtpClient.SerializeEmailMessage ();
            }
         }

         string ISmtpClient.SerializeEmailMessage ( IEmailMessage emailMessage )
         {
            lock ( smtpClient )
            {
               return smtpClient.SerializeEmailMessage ( emailMessage );
            }
         }

         IEmailMessage ISmtpClient.DeserializeEmailMessage ( string source, bool inline )
         {
            return smtpClient.DeserializeEmailMessage ( source, inline );
         }

         void ISmtpClient.SerializeConnectionArgs ( string fileName )
         {
            lock ( smtpClient )
            {
               smtpClient.SerializeConnectionArgs ( fileName );
            }
         }

         void ISmtpClient.SerializeConnectionArgs ( string fileName, IConnectionArgs connectionArgs )
         {
            lock ( smtpClient )
            {
               smtpClient.SerializeConnectionArgs ( fileName, connectionArgs );
            }
         }

         string ISmtpClient.SerializeConnectionArgs ()
         {
            lock ( smtpClient )
            {
               return smtpClient.SerializeConnectionArgs ();
            }
         }

         string ISmtpClient.SerializeConnectionArgs ( IConnectionArgs connectionArgs )
         {
            lock ( smtpClient )
            {
               return smtpClient.SerializeConnectionArgs ( connectionArgs );
            }
         }

         IConnectionArgs ISmtpClient.DeserializeConnectionArgs ( string source, bool inline )
         {
            return smtpClient.DeserializeConnectionArgs ( source, inline );
         }

         /// <summary>
         /// Taking the clone under the lock captures the client with no wrapper call halfway
         /// through. For an SmtpClient the result is a new, unwrapped client; pass it to
         /// Synchronized to lock it as well.
         /// </summary>
         object System.ICloneable.Clone ()
         {
            lock ( smtpClient )
            {
               return smtpClient.Clone ();
            }
         }

         #endregion

      }

      #endregion


   }
}
