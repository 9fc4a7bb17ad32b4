/*
 * Lets several extensions answer the VAT-code movement check through one object: the executor
 * implements the extender interface itself and passes each call to its framework base class.
 */
using SolraDex.AlyCE.DomainModel.Extension;
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.Alyante.Biz.CO_TabelleModulo.Biz.Custom.Extensions
{
    internal class CodIvaCOVerificaMovimentazioneProgressiviExtendersExecutor<T> : ExtendersExecutorAutoExecute<ICodIvaCOVerificaMovimentazioneProgressiviExtender<T>>, ICodIvaCOVerificaMovimentazioneProgressiviExtender<T> where T : Alyante.CO_TabelleModulo.CodIvaCO
    {

        public void OnVerificaSeCodiceIVAHaMovimentatoProgressivi(BooleanReturnExtenderArgs<T> iva)
        {
            // The member is named by a string literal equal to this method's name, so it has to be
            // kept in step if the interface method is renamed.
            this.ExecuteMemberInExecutors(iva, "OnVerificaSeCodiceIVAHaMovimentatoProgressivi");
        }
    }
}
