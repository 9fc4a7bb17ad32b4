using System;

namespace SolraDex.AlyCE.Services.Managers.Testing
{
    /// <inheritdoc />
    public interface ISessionHelper : IDisposable
    {
        /// <summary>
        /// Imposta il componente ClientSupportManager sul dispositivo di test, che verrà rimosso in seguito dalla chiamata a <see cref="IDisposable.Dispose"/>.
        /// </summary>
        void WithComSupport();
    }
}
