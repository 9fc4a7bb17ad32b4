using System;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.Biz.CO_TabelleModulo.Biz.Custom.Extensions
{
    /// <summary>
    /// Estensione per <see cref="CodIvaCOVerificaMovimentazioneProgressiviExtendersExecutor{T}"/>
    /// </summary>
    /// <typeparam name="T">La BO per cui è definito il metodo specifico di estensione, nel caso in questione <see cref="CodIvaCO"/></typeparam>
    public class BooleanReturnExtenderArgs<T> : EventArgs where T : CodIvaCO
    {
        private readonly T _targetEntity;

        /// <summary>
        /// Istanzia il BooleanReturnExtenderArgsUtilizzato per l'estensione di <see cref="CodIvaCOVerificaMovimentazioneProgressiviExtendersExecutor{T}"/>
        /// </summary>
        /// <param name="targetEntity">La BO che viene estesa</param>
        public BooleanReturnExtenderArgs(T targetEntity)
        {
            // The entity is kept as given, with no null check.
            _targetEntity = targetEntity;
        }

        /// <summary>
        /// La BO
        /// </summary>
        public T Entity
        {
            get { return _targetEntity; }
        }

        /// <summary>
        /// Indica se per il codice iva passato in ingresso vi sono stati movimenti negli anni
        /// </summary>
        public bool IsCodiceIvaMovimentato { get; set; }
    }
}
