/*
 * Two IITCContextFormatter implementations prepare an IFormatter before it is used. The remote one
 * installs a remoting surrogate selector and a streaming context built from the states given at
 * construction. The standard one leaves the formatter untouched.
 */
using System.Runtime.Remoting.Messaging;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.RegisterClasse.Classes;

namespace Ox.Framework.Sys.PRISATRORuntime.PRISATROSerialization
{
    [NoRegisterType]
    public sealed class PRISATRORemoteContextFormatter : PRISATROObject, IITCContextFormatter
    {
        private StreamingContextStates contextStates;

        public PRISATRORemoteContextFormatter(StreamingContextStates contextStates)
        {
            this.contextStates = contextStates;
        }

        #region IITCContextFormatter Members

        public void SetContextFormatter(IFormatter formatter)
        {
            // Overwrites any selector already set on the formatter; a null formatter makes this
            // line throw.
            formatter.SurrogateSelector = new RemotingSurrogateSelector();
            formatter.Context = new StreamingContext(contextStates);
        }

        #endregion
    }

    public sealed class PRISATROStdContextFormatter: PRISATROObject, IITCContextFormatter
    {
        #region IITCContextFormatter Members

        /// <summary>
        /// Leaves the formatter's selector and context exactly as the caller set them.
        /// </summary>
        public void SetContextFormatter(IFormatter formatter)
        {
        }

        #endregion
    }
}
