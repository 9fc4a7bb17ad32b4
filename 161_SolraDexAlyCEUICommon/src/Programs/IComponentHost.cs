/*
 * Host for a program's components. It adds components and finds them by Guid, removes containers,
 * sends messages, creates controllers and is disposable.
 */
using System;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Programs
{
    public interface IComponentHost : IComponentEnumerable, IDisposable, IMessageBroker, IControllerFactory
    {
        Guid Id { get; }

        void AddComponent(BaseComponent component);

        Boolean TryGetComponent(Guid id, out BaseComponent component);

        void Remove(IContainerControl container);
    }
}
