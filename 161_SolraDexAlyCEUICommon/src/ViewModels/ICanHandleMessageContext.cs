/*
 * Internal variant of IMessageContextService whose context is returned as a plain IDisposable.
 */
using System;

namespace SolraDex.AlyCE.UI.Common.ViewModels
{
    internal interface ICanHandleMessageContext
    {
        bool HasMessageContext();

        IDisposable MessageContext();
    }
}
