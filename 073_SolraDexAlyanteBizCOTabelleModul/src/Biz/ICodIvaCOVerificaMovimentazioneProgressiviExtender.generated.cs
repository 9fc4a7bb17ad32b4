/*
 * Declares the extension point for checking whether a CodIvaCO VAT code has movements. An
 * implementer receives the entity in the args and can set IsCodiceIvaMovimentato.
 */
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.DomainModel.Extension;

namespace SolraDex.Alyante.Biz.CO_TabelleModulo.Biz
{
    public interface ICodIvaCOVerificaMovimentazioneProgressiviExtender<T> : IEntityBasedExtender<T> where T : Alyante.CO_TabelleModulo.CodIvaCO
    {
        void OnVerificaSeCodiceIVAHaMovimentatoProgressivi(Custom.Extensions.BooleanReturnExtenderArgs<T> args);
    }
}
