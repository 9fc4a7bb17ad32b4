/*
 * A read-only biz over numbering records, built on BaseReadOnlyBiz. It adds one operation that
 * hands a parameter object to the typed DAL and returns the next available number from it.
 * Generating and saving the number both happen in the DAL.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
    using SolraDex.Alyante.CO_TabelleModulo;
    using SolraDex.AlyCE.Biz;

    /// <summary>
    /// Contains biz operations for managing <see cref="NumerazioneCO"/> entities.
    /// </summary>
    public class NumerazioneCOBiz : BaseReadOnlyBiz<NumerazioneCO, NumerazioneCO.NumerazioneCOKey, NumerazioneCOSet>, INumerazioneCOBiz, ITypedBiz<NumerazioneCO, NumerazioneCO.NumerazioneCOKey, NumerazioneCOSet>, IBiz, IWithTransactionManagement, IBizReaderWithCache
    {
        private NumerazioneCOBizDal CurrentTypedDal
        {
            // The cast goes through object, so a DAL of another type fails only at run time, with
            // InvalidCastException.
            get { return (NumerazioneCOBizDal)(object)CurrentDal; }
        }

        /// <summary>
        /// Recupera il prossimo numero disponibile.
        /// </summary>
        /// <param name="params"></param>
        /// <returns></returns>
        public decimal SaveAndGetNextAvailableNumber(SaveAndGetNextAvailableNumberParams @params)
        {
            // Although the biz is read-only, this call saves through the DAL, as its name says.
            // The parameters pass through unchanged, and the DAL's decimal result is returned as
            // it is.
            return CurrentTypedDal.SaveAndGetNextAvailableNumber(@params);
        }

        /// <summary>
        /// The true flag makes any direct call a compile error, so instances must be built by
        /// BizFactory.
        /// </summary>
        [System.Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public NumerazioneCOBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get { return Informations.BizName; }
        }

        public static class Informations
        {
            public const string BizName = "NumerazioneCOBiz";
        }
    }
}
