/*
 * Sends SMTP mail through a COM mail-server object and a recipient-collection object that each
 * instance creates in the session's COM wrapper, each under its own GUID key. Initialize must run
 * before InviaMailSMTP, which throws otherwise. InviaMailSMTP attaches the collection to the mail
 * object, adds the recipients, sends, and passes back the mail object's error number and
 * description. Dispose releases both objects through their keys.
 */
#region Using Directives...

using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces;
using System;
using System.Linq;
#endregion Using Directives...

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    public class MailService : IMailService, IServiceActivation, IDisposable
    {
        private const string MailProgId = "FWBO_MAILSERVER.CLSFW_MAILSERVER";
        private const string CollRecProgId = "FWBO_MAILSERVER.CollDestinatari";
        private static readonly ILogManager Logger = LogManager.Current;
        private string _dictionaryMailKey;
        private string _dictionaryCollRecKey;
        private CLSFW_MAILSERVER _mailObj;
        private CollDestinatari _collRecObj;
        
        public void Initialize()
        {
            // A fresh GUID per object keeps this instance's COM entries apart from other instances
            // in the same session; later calls find the objects again by these keys.
            this._dictionaryMailKey = System.Guid.NewGuid().ToString();
            IComWrapper comWrapper = ComUtility.TakeComWrapper(FrameworkServices.Session);
            object mailObj = comWrapper.CreateComObject(MailService.MailProgId, this._dictionaryMailKey, "ActiveInterface", "ConnectionADO");
            this._mailObj = COMWrapper.Wrap<CLSFW_MAILSERVER>(mailObj);
            this._dictionaryCollRecKey = System.Guid.NewGuid().ToString();
            object ccObj = comWrapper.CreateComObject(MailService.CollRecProgId, this._dictionaryCollRecKey, "", "");
            this._collRecObj = COMWrapper.Wrap<CollDestinatari>(ccObj);
        }
        
        public bool InviaMailSMTP(MailParams @params, out string errorNumber, out string errorDescription)
        {
            if (@params == null)
            {
                throw new ArgumentNullException("params");
            }
            if (this._mailObj == null)
            {
                throw new InvalidOperationException("MailObj null: Initialize should be called first");
            }
            if (this._collRecObj == null)
            {
                throw new InvalidOperationException("CollRecObj null: Initialize should be called first");
            }
            // The outputs are cleared before any return, so a call without recipients leaves both
            // null.
            errorNumber = null;
            errorDescription = null;
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("MailService: Params='{0}'", new object[] { @params });
            }
            var recipients = @params.Recipients;
            // A null or empty recipient list returns false without touching either COM object.
            if (recipients == null || recipients.Any() == false)
            {
                return false;
            }
            _mailObj.silentMode = @params.SilentMode;
            _mailObj.DittaCorrente = @params.Ditta;
            IComWrapper comWrapper = ComUtility.TakeComWrapper(FrameworkServices.Session);
            // The collection is attached under "vCollDestinatari" before any recipient is added
            // and before the send.
            comWrapper.SetObjectInCOMObject(this._dictionaryMailKey, "vCollDestinatari", this._collRecObj);
            foreach (var recipient in recipients)
            {
                // Null entries are skipped, so a list holding only nulls still reaches the send
                // with no recipients added.
                if (recipient == null)
                    continue;
                _mailObj.AddDestinatario(recipient.MailAddress, recipient.Description);
            }
            bool result = this._mailObj.InviaMailSMTP(@params.Subject, @params.Body, @params.IsPrior, false);
            // The error fields are read after every send, whether it returned true or false.
            errorNumber = this._mailObj.errNumber;
            errorDescription = this._mailObj.errDescription;
            return result;
        }
        
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
        
        protected virtual void Dispose(bool disposing)
        {
            // With disposing false nothing is released; the class declares no finalizer, so only
            // the public Dispose reaches this method.
            if (disposing)
            {
                this.ReleaseMailServerObject();
                this.ReleaseCollRecObject();
            }
        }
        
        private void ReleaseCollRecObject()
        {
            if (this._collRecObj == null)
            {
                return;
            }
            // Clearing the field first makes a second Dispose return early instead of releasing
            // the key again.
            this._collRecObj = null;
            IComWrapper comWrapper = ComUtility.TakeComWrapper(FrameworkServices.Session);
            comWrapper.ReleaseComObject(this._dictionaryCollRecKey);
        }
        
        private void ReleaseMailServerObject()
        {
            if (this._mailObj == null)
            {
                return;
            }
            // The mail wrapper is disposed before its key is released, while the collection
            // wrapper is only set to null.
            this._mailObj.Dispose();
            this._mailObj = null;
            IComWrapper comWrapper = ComUtility.TakeComWrapper(FrameworkServices.Session);
            comWrapper.ReleaseComObject(this._dictionaryMailKey);
        }
    }
}
