using System;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Main;
using SolraDex.AlyCE.UI.Common.Resources;
using SolraDex.AlyCE.UI.Common.ViewModels;
using SolraDex.AlyCE.UI.Shared;
using SolraDex.AlyCE.UI.Shared.Messages;
using SolraDex.AlyCE.UI.Shared.Protocol;

namespace SolraDex.AlyCE.UI.Common.Programs
{
    /// <summary>
    /// application instance.
    /// </summary>
    /// <see cref="IDisposable"/>
    public abstract class Program :
        IMessageBroker,
        IDisposable
    {
        private bool _disposed;

        // valore non statico, necessario per gestire commutazione degli utenti, senza stopparsi a vicenda..
        protected readonly IProgramContainer Container;

// ReSharper disable CSharpWarnings::CS1591
        public delegate void NotifyProteoMessageEventHandler(ProteoMessage msg);
// ReSharper restore CSharpWarnings::CS1591

        public event NotifyProteoMessageEventHandler NotifyProteoMessage;
        
        /// <summary>
        /// evento di notifica di eccezioni in questa applicazione.
        /// </summary>
        public event EventHandler<ProgramUnhandledExceptionEventArgs> UnhandledException;

        /// <summary>
        /// Stays Guid.Empty until set. It becomes the FormId of every sent message and appears in
        /// the unhandled-error log.
        /// </summary>
        public Guid Id { get; set; }

        protected Program(IProgramContainer container)
        {
            if (container == null)
                throw new ArgumentNullException("container");

            Container = container;
        }

        #region IMessageBroker

        public abstract bool CanProcess(ProteoMessage msg);
        protected abstract void EvaluateMessage(ProteoMessage msg);

        public void OnMessage(ProteoMessage msg)
        {
            // Exceptions from EvaluateMessage never reach the caller; they are logged and raised
            // through UnhandledException.
            try{
                EvaluateMessage(msg);
            }
            catch (Exception ex) {
                Logger.Error( "OnMessage failure", msg);
                Logger.Error(ex);
                OnUnhandledException(ex);
            }
        }

        public void SendMessage(ProteoMessage msg)
        {
            if(msg == null)
                throw new ArgumentNullException("msg");

            // With no subscribers the message is neither decorated nor sent, and its FormId stays
            // unchanged.
            if (NotifyProteoMessage != null)
            {
                // aggiungo id di questa viewmodel.
                DecorateWithDefaultAttributes (msg);

                // Runs after the default attributes, so FormId is already set when the override
                // sees the message.
                DecorateWithAdditionalAttributes(msg);

                // notifico
                NotifyProteoMessage(msg);
            }
        }

        /// <summary>
        /// decora il messaggio con proprietà aggiuntive a quelle di default.
        /// </summary>
        /// <param name="msg">il messaggio.</param>
        protected abstract void DecorateWithAdditionalAttributes(ProteoMessage msg);

        private void DecorateWithDefaultAttributes (ProteoMessage msg)
        {
            // FormId must be empty on entry, so a message already sent through here throws if it
            // is sent again.
            if(!string.IsNullOrEmpty(msg.FormId))
                throw new ArgumentException( "FormId should be empty!");

            // Guid "D" format, for example "00000000-0000-0000-0000-000000000000" while Id is
            // unset.
            msg.FormId = Id.ToString();
        }
        #endregion

        #region Eccezioni non gestite

        /// <summary>
        /// metodo per scatenare un evento di eccezione sollevata all'interno dell'applicazione.
        /// </summary>
        /// <remarks>
        /// si devono gestire tutte le eccezioni non gestite, per esempio nel caso di metodi void che girano in un thread secondario.
        /// </remarks>
        /// <param name="ex">l'eccezione.</param>
        /// <exception cref="ArgumentNullException">if parameter <paramref name="ex"/> is null.</exception>
        protected virtual void OnUnhandledException(Exception ex)
        {
            if(ex == null)
                throw new ArgumentNullException("ex");

            Logger.Error("UnhandledException thrown from application {0}", Id);

            // With no subscribers the exception is only logged, not passed on.
            if (UnhandledException != null)
            {
                UnhandledException(this, new ProgramUnhandledExceptionEventArgs(ex));
            }
        }
        #endregion

        #region IDisposable

        /// eseguo il Dispose dell'instanza.
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// eseguo il <c>Dispose</c> dell'instanza.
        /// </summary>
        /// <param name="disposing"><see langword="true"/> se chiamato da codice in Dispose; <see langword="false"/> se chiamato da distruttore.</param>
        protected void Dispose(bool disposing)
        {
            // Repeated calls do nothing after the first completed one; the flag is set only after
            // both releases finish.
            if (_disposed)
                return;

            if (disposing)
            {
                DisposeManagedResources();
            }

            DisposeUnmanagedResources();

            _disposed = true;
        }

        /// <summary>
        /// libero le risorse gestite.
        /// </summary>
        protected virtual void DisposeManagedResources()
        {
        }

        protected virtual void DisposeUnmanagedResources()
        { }

        #endregion

        protected static readonly ILogManager Logger = FrameworkServices.Logger;
    }
}
