using System;
using System.Text.RegularExpressions;

namespace MiroRex.Mail
{
    /// <summary>
    /// Email address with optional display name.
    /// </summary>
    [Serializable()]
    public sealed class EmailAddress
    {
        #region Private section

        /// <summary>
        /// Holds the address exactly as given. Setting it through the constructor or the Address
        /// setter only succeeds once the address matches the pattern in ValidateEmailAddress.
        /// </summary>
        private string emailAddress;
        private string name;

        #endregion

        /// <summary>
        /// Initializes an empty instance of the EmailAddress class.
        /// </summary>
        public EmailAddress()
        {
            // The parameterless constructor skips validation. It stores empty strings so that both
            // getters return a string rather than null on a default instance.
            this.emailAddress = string.Empty;
            this.name = string.Empty;
        }
        /// <summary>
        /// Initializes a new instance of the EmailAddress class
        /// with the specified email address.
        /// </summary>
        /// <param name="emailAddress">Email address.</param>
        public EmailAddress(string emailAddress)
            : this(emailAddress, string.Empty)
        {
        }

        /// <summary>
        /// Initializes a new instance of the EmailAddress class
        /// with the specified email address and display name.
        /// </summary>
        /// <param name="emailAddress">Email address.</param>
        /// <param name="name">Display name.</param>
        public EmailAddress(string emailAddress, string name)
        {
            // Validation runs before any field is assigned, so a rejected address throws without
            // leaving a partly built object. The display name is not checked here, so unlike the
            // Name setter this constructor accepts a null name.
            ValidateEmailAddress(emailAddress);
            this.emailAddress = emailAddress;
            this.name = name;
        }

        #region Public section

        /// <summary>
        /// Gets or sets the email address.
        /// </summary>
        public string Address
        {
            get
            {
                return this.emailAddress;
            }
            set
            {
                // The null check runs before matching because Regex.IsMatch throws
                // ArgumentNullException on a null input.
                IOBase.CheckForNull(value);
                ValidateEmailAddress(value);
                emailAddress = value;
            }
        }

        /// <summary>
        /// Gets or sets the display name that's associated with the email address.
        /// </summary>
        public string Name
        {
            get
            {
                return this.name;
            }
            set
            {
                IOBase.CheckForNull(value);
                this.name = value;
            }
        }

        #endregion

        private void ValidateEmailAddress(string emailAddress)
        {
            Regex regularExpression =
                new Regex(@"^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$",
                RegexOptions.Compiled | RegexOptions.Singleline);
            // A rejected address raises SmtpClientException with the offending text in the
            // message, not an argument exception.
            if (regularExpression.IsMatch(emailAddress) == false)
                throw new SmtpClientException(
                    string.Format("{0} is not valid email address.", emailAddress));
        }
    }
}
