using System;
using System.Runtime.Serialization;
using System.Security.Permissions;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.Common.Exceptions
{
    /// <summary>
    /// Base of the framework exceptions: an error code of MessageCodes with its arguments. The
    /// message is the code's localized text, composed on first read through the current thread's
    /// message composer.
    /// </summary>
    [Serializable]
    public abstract class BaseAlyCEException : Exception
    {
        private readonly long _errorCode;
        private readonly string[] _args;
        [NonSerialized]
        private string _description;

        protected BaseAlyCEException(MessageCodes errorCode, string[] args, Exception innerException)
            : base(string.Format("AlyCE error {0}", (long)errorCode), innerException)
        {
            _errorCode = errorCode;
            _args = args ?? new string[0];
        }

        protected BaseAlyCEException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            _errorCode = info.GetInt64("ErrorCode");
            _args = (string[])info.GetValue("Args", typeof(string[]));
        }

        public long ErrorCode
        {
            get { return _errorCode; }
        }

        public string[] Args
        {
            get { return _args; }
        }

        /// <summary>
        /// The text of ErrorCode with Args filled in; when no composer can be had, the plain
        /// "AlyCE error code" text.
        /// </summary>
        public override string Message
        {
            get
            {
                if (_description == null)
                {
                    try
                    {
                        _description = SessionMessageComposer.Current.GetDescriptionFromCode(_errorCode, _args);
                    }
                    catch (InvalidOperationException)
                    {
                        _description = base.Message;
                    }
                }

                return _description;
            }
        }

        [SecurityPermission(SecurityAction.LinkDemand, Flags = SecurityPermissionFlag.SerializationFormatter)]
        public override void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            base.GetObjectData(info, context);
            info.AddValue("ErrorCode", _errorCode);
            info.AddValue("Args", _args);
        }
    }
}
