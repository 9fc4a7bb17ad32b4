/*
 * Reports whether a given CodIvaCO has moved its progressivi, as decided by the business object,
 * and shapes that answer as an HTTP result. VerificaMovimentatoProgressivi reads the code through
 * the read business object and delegates the check to VerificaSeCodiceIVAHaMovimentatoProgressivi.
 * It then wraps the boolean in a VerificaMovimentatoProgressiviResult. That result writes the bare
 * text True or False with a 200 status when it holds no messages, and otherwise falls back to the
 * base message content with a 400 status.
 */
using System;
using System.Diagnostics;
using System.Linq;
using System.Net;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Managers;

namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{
    /// <summary>
    /// Manager di gestione per l'entità CodIvaCO
    /// </summary>
    public class CodIvaCOManager : BaseManager<CodIvaCODTO>
    {
        /// <summary>
        /// Entità radice
        /// </summary>
        internal const string ManagerRootEntityName = nameof(CodIvaCO);

        public override string ResourceName => "Iva";

        /// <summary>
        /// Ritorna true se il codice iva specificato ha movimentato i progressivi
        /// </summary>
        /// <param name="params"> Parametri in ingresso</param>
        /// <returns></returns>
        public VerificaMovimentatoProgressiviResult VerificaMovimentatoProgressivi(VerificaMovimentatoProgressiviParams @params)
        {
            if (@params == null) throw new ArgumentNullException(nameof(@params));

            try
            {
                // The business object for the read context must implement ICodIvaCOBiz. If it does
                // not, the cast below throws InvalidCastException, which the catch logs and
                // rethrows.
                var biz = CreateBiz(RequestContext.Read);
                Debug.Assert(biz != null, "biz != null");
                ICodIvaCOBiz CodIvaCOBiz = (ICodIvaCOBiz)biz;
                // A null id is turned into an empty key instead of being passed on as null.
                string codiceIVA = @params.Id ?? String.Empty;
                CodIvaCO codiceIvaCO = CodIvaCOBiz.Read(new CodIvaCO.CodIvaCOKey() { CodiceIva = codiceIVA });
                // The entity just read is passed on as it is; what happens when no code matches
                // the key is left to Read and to the check itself.
                bool res = CodIvaCOBiz.VerificaSeCodiceIVAHaMovimentatoProgressivi(codiceIvaCO);
                return new VerificaMovimentatoProgressiviResult(res);
            }
            catch (Exception ex)
            {
                // Failures are logged with their message and full exception, then rethrown
                // unchanged so that callers still see the original exception.
                if (BaseManagerWithSession.Logger.IsErrorEnabled())
                {
                    BaseManagerWithSession.Logger.Error("BaseManager.VerificaMovimentatoProgressivi => error thrown: '{0}'", ex.Message);
                    BaseManagerWithSession.Logger.Error(ex);
                }

                throw;
            }
        }

        public override string RootEntityName => ManagerRootEntityName;
    }

    /// <summary>
    /// Parametri in ingresso alla Verifica Movimentato Progressivi
    /// </summary>
    public class VerificaMovimentatoProgressiviParams : BaseIdParams
    {
        public VerificaMovimentatoProgressiviParams(string id, System.Collections.Generic.IDictionary<string, string> additionalParams)
            : base(id, additionalParams)
        {
        }
    }

    /// <summary>
    /// Risultati ritornati dalla Verifica Movimentato Progressivi
    /// </summary>
    public class VerificaMovimentatoProgressiviResult : BaseMessageResult
    {
        public VerificaMovimentatoProgressiviResult(System.Collections.Generic.IEnumerable<BaseMessage> messages)
            : base(messages)
        { }

        public VerificaMovimentatoProgressiviResult(bool result)
        {
            this.Result = result;
        }

        /// <summary>
        /// True se il codice IVA specificato ha movimentato i progressivi
        /// </summary>
        public bool Result { get; private set; }

        /// <summary>
        /// The status is OK only when Messages is empty. A result built from at least one message
        /// therefore reports BadRequest.
        /// </summary>
        public override HttpStatusCode StatusCode => Messages.Any() ? HttpStatusCode.BadRequest : HttpStatusCode.OK;
        /// <summary>
        /// Plain text is used on success because the body is a single word; on error the base
        /// content type is kept for the messages.
        /// </summary>
        public override string ContentType => StatusCode == HttpStatusCode.OK ? "text/plain" : base.ContentType;

        /// <summary>
        /// bool.TrueString and bool.FalseString give the body True or False; for example, the body
        /// is True when the check found movements.
        /// </summary>
        public override string Content => StatusCode == HttpStatusCode.OK ?
                                                (this.Result ? bool.TrueString : bool.FalseString) :
                                                base.Content;
    }
}
