/*
 * Exposes read-only lookups over versioned general master data records, each answered directly by
 * the typed DAL. The class keeps no state of its own, and each query passes its arguments straight
 * through to the DAL. AnagraficaGeneraleCOBiz and AnagGenStoricoCOBiz create it through
 * BizFactory.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System;

	using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common.Messages;
	using SolraDex.Alyante.CO_TabelleModulo;
	using SolraDex.Alyante.CO_TabelleModulo.Messages;
	using SolraDex.AlyCE.Dal;

	 /// <summary>
	 /// Contains biz operations for managing <see cref="VAnagraficaGeneraleCO"/> entities.
	 /// </summary>
	 public class AnagGenStoReadOnlyCOBiz : BaseBiz<VAnagraficaGeneraleCO, VAnagraficaGeneraleCO.VAnagraficaGeneraleCOKey, VAnagraficaGeneraleCOSet>, IAnagGenStoReadOnlyCOBiz, ITypedBiz<VAnagraficaGeneraleCO, VAnagraficaGeneraleCO.VAnagraficaGeneraleCOKey, VAnagraficaGeneraleCOSet>, IBiz, IWithTransactionManagement, IBizReaderWithCache
	 {
       private AnagGenStoReadOnlyCOBizDal CurrentTypedDal
       {
           // Casting through object lets the compiler accept a conversion it cannot check
           // statically; if CurrentDal is some other type, this throws InvalidCastException at run
           // time.
           get { return (AnagGenStoReadOnlyCOBizDal)(object)CurrentDal; }
       }

       /// <summary>
       /// Returns whatever the DAL finds for the code and date, which may be null when no version
       /// matches.
       /// </summary>
       public VAnagraficaGeneraleCO FindAnagByCodeAndDate(int cg16Codice, DateTime dateToLookfor)
       {
           return CurrentTypedDal.FindAnagByCodeAndDate(cg16Codice, dateToLookfor);
       }

       public VAnagraficaGeneraleCO FindCurrentAnagVersionByCode(int cg16Codice)
       {
           return CurrentTypedDal.FindCurrentAnagVersionByCode(cg16Codice);
       }

       /// <summary>
       /// The true flag turns any direct call into a compile error, so instances must come from
       /// BizFactory.
       /// </summary>
       [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
       public AnagGenStoReadOnlyCOBiz()
       {
       }

       protected override string MetaDataBizName
       {
           get { return Informations.BizName; }
       }

       public static class Informations
       {
           public const string BizName = "AnagGenStoReadOnlyCOBiz";
       }

	 }//end class
}
