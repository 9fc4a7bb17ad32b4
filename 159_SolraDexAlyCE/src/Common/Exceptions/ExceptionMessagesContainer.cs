namespace SolraDex.AlyCE.Common.Exceptions
{
    #region directives
    using System;
    using System.Linq;
    using System.Runtime.Serialization;
    using System.Security.Permissions;
    using SolraDex.AlyCE.Common.Messages;
    #endregion

    /// <summary>
    /// Represents an exception that must manage a list of messages .
    /// </summary>
    [Serializable]
    public class ExceptionMessagesContainer : AlyCEException
    {
        #region private fields
        /// <summary>
        /// Original BaseAlyceException exception.
        /// Useful to carry all data of this, not only its base.
        /// </summary>
        private BaseAlyCEException originalBaseException;
        #endregion

        #region public properties
        /// <summary>
        /// Gets and sets the message list of the exception.
        /// </summary>
        public MessageList Messages { get; private set; }
        #endregion

        #region constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="ExceptionMessagesContainer" /> class.
        /// </summary>
        /// <param name="messageList">The message list.</param>
        public ExceptionMessagesContainer(MessageList messageList)
            : this(messageList, null)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExceptionMessagesContainer" /> class.
        /// </summary>
        /// <param name="messageList">The message list.</param>
        /// <param name="innerException">The inner exception.</param>
        public ExceptionMessagesContainer(MessageList messageList, Exception innerException)
            : base((MessageCodes)GetErrorCodeFromMessageList(messageList), innerException)
        {
            // The list is kept as given, not copied, so later additions by the caller show up in
            // Messages and in Message.
            this.Messages = messageList;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExceptionMessagesContainer" /> class.
        /// </summary>
        /// <param name="error">The error message.</param>
        public ExceptionMessagesContainer(Error error)
            : this(error, null)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExceptionMessagesContainer" /> class.
        /// </summary>
        /// <param name="error">The error message.</param>
        /// <param name="innerException">The inner exception.</param>
        public ExceptionMessagesContainer(Error error, Exception innerException)
            : base((MessageCodes)error.Code, innerException)
        {
            // error is dereferenced in the base call, so a null error throws before this body
            // runs. The list then holds exactly this one entry.
            this.Messages = new MessageList();
            this.Messages.Add(error);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExceptionMessagesContainer" /> class.
        /// </summary>
        /// <param name="exception">The exception.</param>
        public ExceptionMessagesContainer(Exception exception)
            : this(exception, null)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExceptionMessagesContainer" /> class.
        /// </summary>
        /// <param name="exception">The exception.</param>
        /// <param name="innerException">The inner exception.</param>
        public ExceptionMessagesContainer(Exception exception, Exception innerException)
            : base(MessageCodes.Unknown, innerException)
        {
            // The wrapped exception becomes the only error, while ErrorCode is always Unknown
            // whatever code it carried.
            this.Messages = new MessageList();
            var error = new Error(exception);
            this.Messages.Add(error);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExceptionMessagesContainer" /> class.
        /// </summary>
        /// <param name="baseAlyceException">The BaseAlyceException exception.</param>
        public ExceptionMessagesContainer(BaseAlyCEException baseAlyceException)
            : this(baseAlyceException, null)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExceptionMessagesContainer" /> class.
        /// </summary>
        /// <param name="baseAlyceException">The BaseAlyceException exception.</param>
        /// <param name="innerException">The inner exception.</param>
        public ExceptionMessagesContainer(BaseAlyCEException baseAlyceException, Exception innerException)
            : base((MessageCodes)baseAlyceException.ErrorCode, innerException)
        {
            this.originalBaseException = baseAlyceException;
            this.Messages = new MessageList();
            Error error = new Error(baseAlyceException);
            this.Messages.Add(error);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExceptionMessagesContainer" /> class.
        /// </summary>
        /// <param name="info">The info.</param>
        /// <param name="context">The context.</param>
        protected ExceptionMessagesContainer(
            SerializationInfo info,
            StreamingContext context)
            : base(info, context)
        {
            this.Messages = (MessageList)info.GetValue("Messages", typeof(MessageList));
        }

        /// <summary>
        /// When overridden in a derived class, sets the <see cref="T:System.Runtime.Serialization.SerializationInfo" /> with information about the exception.
        /// </summary>
        /// <param name="info">The <see cref="T:System.Runtime.Serialization.SerializationInfo" /> that holds the serialized object data about the exception being thrown.</param>
        /// <param name="context">The <see cref="T:System.Runtime.Serialization.StreamingContext" /> that contains contextual information about the source or destination.</param>
        /// <exception cref="T:System.ArgumentNullException">
        ///   <paramref name="info" /> is a null reference (Nothing in Visual Basic).</exception>
        [SecurityPermissionAttribute(SecurityAction.LinkDemand, Flags = SecurityPermissionFlag.SerializationFormatter)]
        public override void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Base fields are written first. The list is stored under the name Messages, which a
            // reader must use to recover it.
            base.GetObjectData(info, context);
            info.AddValue("Messages", this.Messages);
        }
        #endregion

        #region Error description

        /// <summary>
        /// Gets a message that describes the current exception.
        /// </summary>
        /// <returns>
        /// The error message that explains the reason for the exception, or an empty string(""). The default is an empty string ("").
        /// </returns>
        public override string Message
        {
            get
            {
                // Errors take priority over warnings treated as errors. With neither, the base
                // exception text is returned. Each branch is guarded by its Contains check, so
                // First is expected to find an entry.
                if (this.Messages.ContainsErrors())
                {
                    return this.GetMessageDescription(this.Messages.GetErrors().First());
                }

                if (this.Messages.ContainsWarningsTreatedAsErrors())
                {
                    return this.GetMessageDescription(this.Messages.GetWarningsTreatAsError().First());
                }

                return base.Message;
            }
        }

        /// <summary>
        /// Gets the message description.
        /// </summary>
        /// <param name="message">The message.</param>
        /// <returns>The message description</returns>
        private string GetMessageDescription(BaseMessage message)
        {
            string messageDescription = string.Empty;

            // A null entry yields an empty string instead of throwing. Reading Description
            // composes it on first access through the current thread's composer, so this getter
            // can trigger a localized lookup.
            if (message != null)
            {
                if (string.IsNullOrEmpty(message.Description))
                {
                    SessionMessageComposer.Current.ComposeMessageDescription(message);
                }

                messageDescription = message.Description;
            }

            return messageDescription;
        }
        #endregion

        /// <summary>
        /// Gets the error code from a message list.
        /// </summary>
        /// <param name="messageList">The message list.</param>
        /// <returns>The error code.</returns>
        private static long GetErrorCodeFromMessageList(MessageList messageList)
        {
            // This runs before the base constructor, so it has to be static and can use only its
            // argument. A null list fails here with NullReferenceException. When the list has no
            // errors and no warnings treated as errors, for example an empty list, the code stays
            // Unknown.
            long errorCode = (long)MessageCodes.Unknown;

            // This uses the same priority as Message, errors first and then warnings treated as
            // errors, so ErrorCode and Message describe the same entry.
            if (messageList.ContainsErrors())
            {
                var error = messageList.GetErrors().First();
                if (error != null)
                {
                    errorCode = error.Code;
                }
            }
            else if (messageList.ContainsWarningsTreatedAsErrors())
            {
                var warning = messageList.GetWarningsTreatAsError().First();
                if (warning != null)
                {
                    errorCode = warning.Code;
                }
            }

            return errorCode;
        }
    }
}
