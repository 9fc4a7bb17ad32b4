namespace SolraDex.AlyCE.Common.Messages
{
    using System;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.Shared.Validation;

    /// <summary>
    /// Class responsible for contain a message resource.
    /// </summary>
    [DataContract(IsReference = true)]
    [KnownType(typeof(Warning))]
    [KnownType(typeof(Error))]
    [KnownType(typeof(Information))]
    [KnownType(typeof(Message))]
    public abstract class BaseMessage : IMessage, IEntityValidationInfo, IExtensibleDataObject
    {
        #region Private fields
        /// <summary>
        /// Has a localized description been associated?
        /// </summary>
        private bool _alreadyDescriptionComposed;

        /// <summary>
        /// The original message code
        /// </summary>
        private readonly long _code;

        /// <summary>
        /// The message arguments
        /// </summary>
        private readonly string[] _args;

        /// <summary>
        /// The message description
        /// </summary>
        private string _description;

        /// <summary>
        /// The creation date and time.
        /// </summary>
        private readonly DateTime _objectDateTime;

        /// <summary>
        /// The target Uniform Resource Name (URN) to the Web site with a help page for a message.
        /// </summary>
        private string _helpLink;

        /// <summary>
        /// The code of entity about message is referred.
        /// </summary>
        private string _entityCode;

        /// <summary>
        /// The code of property about message is referred.
        /// </summary>
        private string _propertyCode;
        #endregion

        #region IMessage Members

        /// <summary>
        /// Gets the message level
        /// </summary>
        public abstract MessageLevel Level
        {
            get;
        }
        #endregion

        #region Additional data fields

        /// <summary>
        /// Container for additional data
        /// </summary>
        private ExtensionDataObject _extensionData;

        /// <summary>
        /// Gets or sets a <see cref="T:System.Runtime.Serialization.ExtensionDataObject" /> that holds additional data for a data contract.
        /// </summary>
        /// <returns>A <see cref="T:System.Runtime.Serialization.ExtensionDataObject" /> that holds additional data for a data contract.</returns>
        ExtensionDataObject IExtensibleDataObject.ExtensionData
        {
            // This holds members unknown to this contract, so a newer payload keeps them when
            // serialized again.
            get
            {
                return this._extensionData;
            }

            set
            {
                this._extensionData = value;
            }
        }

        #endregion

        #region Constructors
        /// <summary>
        /// Initializes a new instance of the <see cref="BaseMessage"/> class.
        /// </summary>
        /// <param name="code">The code of the message. It must defined in MessageCodes enum when possible.</param>
        /// <param name="args">The arguments for messages. The will be replaced to text {0}, {1}, etc. of the message of the text of the message.</param>
        protected BaseMessage(long code, params string[] args)
        {
            // args is stored as given, not copied, so later changes to the caller's array change
            // Args and equality. Calling with no arguments yields an empty array, while an
            // explicit null keeps null.
            this._code = code;
            this._args = args;
            // Local creation time takes part in Equals and GetHashCode, so two messages with the
            // same code and args made at different moments are not equal.
            this._objectDateTime = DateTime.Now;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="BaseMessage"/> class.
        /// </summary>
        /// <param name="validationResult">The validation result object.</param>
        protected BaseMessage(ValidationResult validationResult)
        {
            // The object cast forces a reference check regardless of any == operator.
            if ((object)validationResult == null)
            {
                throw new ArgumentNullException("validationResult");
            }

            // The validation text is used as is. The flag is set so Description never replaces it
            // with a lookup, even when ErrorMessage was null and the text is empty. Args stays
            // null on this path.
            this._code = (long)MessageCodes.Unknown;
            this._objectDateTime = DateTime.Now;
            this._description = validationResult.ErrorMessage ?? string.Empty;
            this.AlreadyDescriptionComposed = true;

            var entityValidationInfo = validationResult as IEntityValidationInfo;
            // Entity and property codes are copied only when the result implements
            // IEntityValidationInfo; otherwise they stay null.
            if (entityValidationInfo == null)
            {
                return;
            }

            this._entityCode = entityValidationInfo.EntityCode;
            this._propertyCode = entityValidationInfo.PropertyCode;
        }
        #endregion

        #region BaseMessage Members

        /// <summary>
        /// Gets a value indicating whether already the message associated to this code has been composed.
        /// </summary>
        /// <value>True or false.</value>
        public bool AlreadyDescriptionComposed
        {
            get { return this._alreadyDescriptionComposed; }
            protected internal set { this._alreadyDescriptionComposed = value; }
        }

        /// <summary>
        /// Gets the original message code.
        /// </summary>
        /// <value>Original code</value>
        public long Code
        {
            get { return this._code; }
        }

        /// <summary>
        /// Gets the message parameters.
        /// </summary>
        /// <value>The message parameters</value>
        public string[] Args
        {
            get { return this._args; }
        }

        /// <summary>
        /// Gets the message description.
        /// </summary>
        public string Description
        {
            get
            {
                // The first read runs the lookup through the current thread's composer, so the
                // text follows that thread's composer. Later reads return the stored value.
                if (!this.AlreadyDescriptionComposed)
                {
                    this.AlreadyDescriptionComposed = true;
                    this._description = SessionMessageComposer.Current.GetDescriptionFromCode(this.Code, this.Args);
                }

                return this._description;
            }
        }

        /// <summary>
        /// Gets the creation date time for this object.
        /// </summary>
        /// <value>The creation date and time.</value>
        /// <remarks>This value is not used in Equals and GetHashCode methods.</remarks>
        public DateTime ObjectDateTime
        {
            get { return this._objectDateTime; }
        }

        /// <summary>
        /// Gets or sets a value that specifies the target Uniform Resource Name (URN) to the Web site to find additional help topic .
        /// </summary>
        /// <value>
        /// The help link.
        /// </value>
        public string HelpLink
        {
            get { return this._helpLink; }
            set { this._helpLink = value; }
        }
        #endregion

        #region Internal methods

        /// <summary>
        /// Sets the localized description message in the description.
        /// Used by SessionMessageComposer.
        /// </summary>
        /// <param name="localizedDescription">The description localized.</param>
        protected internal void SetLocalizedDescription(string localizedDescription)
        {
            // This is ignored once a description is composed, so validation text from the
            // ValidationResult constructor is never overwritten. This method does not set the flag
            // itself.
            if (!this.AlreadyDescriptionComposed)
            {
                this._description = localizedDescription;
            }
        }
        #endregion

        #region Object methods

        /// <summary>
        /// Determines whether the specified <see cref="BaseMessage" /> is equal to this instance.
        /// </summary>
        /// <param name="obj">The <see cref="BaseMessage" /> to compare with this instance.</param>
        /// <returns>
        ///   <c>true</c> if the specified <see cref="BaseMessage" /> is equal to this instance; otherwise, <c>false</c>.
        /// </returns>
        public override bool Equals(object obj)
        {
            // Description and the entity and property codes take no part in equality.
            if (obj == null || !(obj is BaseMessage))
            {
                return false;
            }

            if (ReferenceEquals(this, obj))
            {
                return true;
            }

            var other = (BaseMessage)obj;
            // object.Equals on arrays compares references, so two Args arrays with equal contents
            // do not match; only the same array does.
            return object.Equals(this.Code, other._code) && object.Equals(this.ObjectDateTime, other.ObjectDateTime)
                    && object.Equals(this.Args, other.Args) && object.Equals(this.HelpLink, other.HelpLink);
        }

        /// <summary>
        /// Returns a hash code for this instance.
        /// </summary>
        /// <returns>
        /// A hash code for this instance, suitable for use in hashing algorithms and data structures like a hash table.
        /// </returns>
        public override int GetHashCode()
        {
            // Mixes the same fields Equals compares, skipping null Args and HelpLink. The array
            // reference hash matches the reference comparison in Equals.
            int hashCode = this.ObjectDateTime.GetHashCode();
            hashCode ^= this.Code.GetHashCode();

            if (this.Args != null)
            {
                hashCode ^= this.Args.GetHashCode();
            }

            if (this.HelpLink != null)
            {
                hashCode ^= this.HelpLink.GetHashCode();
            }

            return hashCode;
        }

        /// <summary>
        /// Implements the == (equality) operator.
        /// </summary>
        /// <param name="o1">The o1.</param>
        /// <param name="o2">The o2.</param>
        /// <returns>
        /// The result of the operator.
        /// </returns>
        public static bool operator ==(BaseMessage o1, BaseMessage o2)
        {
            // Casting to object avoids recursing into this operator. Two nulls are equal, while
            // null and non-null are not.
            if ((object)o1 != null)
            {
                return o1.Equals(o2);
            }

            return (object)o2 == null;
        }

        /// <summary>
        /// Implements the != (not equal) operator.
        /// </summary>
        /// <param name="o1">The o1.</param>
        /// <param name="o2">The o2.</param>
        /// <returns>
        /// The result of the operator.
        /// </returns>
        public static bool operator !=(BaseMessage o1, BaseMessage o2)
        {
            return !(o1 == o2);
        }

        /// <summary>
        /// Returns a <see cref="System.String" /> that represents this instance.
        /// </summary>
        /// <returns>
        /// A <see cref="System.String" /> that represents this instance.
        /// </returns>
        public override string ToString()
        {
            // Reading Description may trigger a lookup, so ToString can throw if the current
            // thread's composer cannot be created.
            return this.Description;
        }
        #endregion

        #region IEntityValidationInfo Members

        /// <summary>
        /// Gets the code of Entity which validation results belongs to.
        /// </summary>
        string IEntityValidationInfo.EntityCode
        {
            get { return this._entityCode; }
        }

        /// <summary>
        /// Gets the code of Property which validation results belongs to.
        /// </summary>
        string IEntityValidationInfo.PropertyCode
        {
            get { return this._propertyCode; }
        }

        #endregion
    }
}
