/*
 * A lookup that hands the reading and writing of named runtime values to the subscribers of its
 * two request events. GetRuntimeValue and SetRuntimeValue build event arguments for an identifier
 * and raise the matching private handler synchronously. A Cancel set by a subscriber becomes a
 * logged ArgumentException. With no subscriber, a get returns the default value of the requested
 * type and a set does nothing. Both handlers are cleared when managed resources are disposed.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    using System;
    using Events;
    using Helpers;

    /// <summary>
    /// <see cref="TMSLookup"/> that implements <see cref="ICanHandleGetRuntimeValueRequest"/>
    /// and <see cref="ICanHandleSetRuntimeValueRequest"/>.
    /// </summary>
    public abstract class BaseTMSRuntimeValueLookup : TMSLookup, ICanHandleGetRuntimeValueRequest, ICanHandleSetRuntimeValueRequest
    {
        /// <summary>
        /// Get handler.
        /// </summary>
        private EventHandler<GetRuntimeValueEventArgs> _getHandler;

        /// <summary>
        /// Set handler.
        /// </summary>
        private EventHandler<SetRuntimeValueEventArgs> _setHandler;

        /// <summary>
        /// Initializes a new instance of the <see cref="BaseTMSRuntimeValueLookup"/> class.
        /// </summary>
        /// <param name="lookupName">The lookup name.</param>
        protected BaseTMSRuntimeValueLookup(string lookupName)
            : base(lookupName)
        {
        }

        /// <summary>
        /// Occurs when GetRuntimeValue request is raised.
        /// </summary>
        event EventHandler<GetRuntimeValueEventArgs> ICanHandleGetRuntimeValueRequest.GetRuntimeValueRequest
        {
            add
            {
                // Null subscriptions are ignored, so adding or removing null never changes the
                // handler list; the set event below follows the same rule.
                if (value != null)
                {
                    this._getHandler += value;
                }
            }

            remove
            {
                if (value != null)
                {
                    this._getHandler -= value;
                }
            }
        }

        /// <summary>
        /// Gets result from runtime request.
        /// </summary>
        /// <typeparam name="TResult">Result type.</typeparam>
        /// <param name="identifier">The identifier.</param>
        /// <returns>Result object.</returns>
        /// <exception cref="System.ArgumentNullException">identifier</exception>
        /// <exception cref="System.Exception">should never happen!</exception>
        /// <exception cref="System.ArgumentException">GetRuntimeValueEventArgs returned 'Cancel' for identifier '" + identifier + "'</exception>
        public TResult GetRuntimeValue<TResult>([System.Runtime.CompilerServices.CallerMemberName] string identifier = null)
        {
            // The identifier normally comes from CallerMemberName: a property Foo that calls
            // GetRuntimeValue<int>() passes "Foo". An explicit null or empty identifier is
            // rejected.
            if (string.IsNullOrEmpty(identifier))
            {
                throw new ArgumentNullException("identifier");
            }

            GetRuntimeValueEventArgs args;

            if (this._getHandler != null)
            {
                args = new GetRuntimeValueEventArgs(identifier);
                // Subscribers are invoked in subscription order on the same args instance, so a
                // later subscriber can overwrite the Result or Cancel set by an earlier one.
                this._getHandler(this, args);

                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("GetRuntimeValueEventHandler valid: 'GetRuntimeValueEventArgs' called");
                }
            }
            else
            {
                // Without a subscriber the args already hold default(TResult), so an int request
                // returns 0 and a reference type returns null.
                args = new GetRuntimeValueEventArgs(identifier) { Cancel = false, Result = default(TResult) };

                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("GetRuntimeValueEventHandler null");
                }
            }

            // A Cancel set by any subscriber aborts the read; the message is logged at error level
            // and thrown as an ArgumentException.
            if (args.Cancel)
            {
                var errorMessage = "GetRuntimeValueEventArgs returned 'Cancel' for identifier '" + identifier + "'";

                if (this._getHandler == null)
                {
                    throw new Exception("should never happen!");
                }

                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(errorMessage);
                }

                throw new ArgumentException(errorMessage);
            }

            // Result is cast to TResult, so for a value type TResult a subscriber must store a
            // boxed value of exactly that type.
            return (TResult)args.Result;
        }

        /// <summary>
        /// Occurs when SetRuntimeValue request is raised.
        /// </summary>
        event EventHandler<SetRuntimeValueEventArgs> ICanHandleSetRuntimeValueRequest.SetRuntimeValueRequest
        {
            add
            {
                if (value != null)
                {
                    this._setHandler += value;
                }
            }

            remove
            {
                if (value != null)
                {
                    this._setHandler -= value;
                }
            }
        }

        /// <summary>
        /// Sets the runtime value.
        /// </summary>
        /// <param name="identifier">The identifier.</param>
        /// <param name="value">The value.</param>
        /// <exception cref="System.ArgumentNullException">identifier</exception>
        /// <exception cref="System.ArgumentException">SetRuntimeValueEventArgs returned 'Cancel' for identifier 'identifier'</exception>
        public void SetRuntimeValue(string identifier, object value)
        {
            if (string.IsNullOrEmpty(identifier))
            {
                throw new ArgumentNullException("identifier");
            }

            SetRuntimeValueEventArgs args;

            if (this._setHandler != null)
            {
                args = new SetRuntimeValueEventArgs(identifier);
                // The value reaches subscribers inside the args; they apply it and may set Cancel
                // to reject it.
                args.Value = value;
                this._setHandler(this, args);

                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("SetRuntimeValueEventHandler valid: 'SetRuntimeValueEventArgs' called");
                }
            }
            else
            {
                // The shared Empty instance stands in for the args when nobody listens.
                args = SetRuntimeValueEventArgs.Empty;

                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("SetRuntimeValueEventHandler null: using 'SetRuntimeValueEventArgs.Empty'");
                }
            }

            // Returns when the write was not cancelled and also whenever no handler is attached,
            // so the Empty args are never checked for Cancel.
            if (!args.Cancel || this._setHandler == null)
            {
                return;
            }

            var errorMessage = "SetRuntimeValueEventArgs returned 'Cancel' for identifier '" + identifier + "'";

            if (Logger.IsErrorEnabled())
            {
                Logger.Error(errorMessage);
            }

            // A cancelled write is logged at error level and then thrown as an ArgumentException
            // naming the identifier.
            throw new ArgumentException(errorMessage);
        }

        /// <summary>
        /// Called when [dispose managed resources].
        /// </summary>
        protected override void DisposeManagedResources()
        {
            // Both handler fields are cleared before base disposal, which drops the references to
            // all subscribers.
            UI.ClearEventHandlers(ref this._getHandler);
            UI.ClearEventHandlers(ref this._setHandler);
            base.DisposeManagedResources();
        }
    }
}
