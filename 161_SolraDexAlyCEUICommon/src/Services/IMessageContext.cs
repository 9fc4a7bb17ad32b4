/*
 * Disposable context that collects ProteoMessages through Add.
 */
using System;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Services
{
    public interface IMessageContext : IDisposable
    {
        void Add(ProteoMessage msg);
    }
}
