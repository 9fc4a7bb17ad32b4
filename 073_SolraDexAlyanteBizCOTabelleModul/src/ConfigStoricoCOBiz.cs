/*
 * Supplies the historization settings rows to their callers. GetAllConfigs runs a simple search
 * through the DAL and returns only the active rows. The rest of the class is the factory-only
 * constructor and the metadata name that BaseBiz requires.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Linq;

	using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common.Messages;
	using System.Data;
	using SolraDex.Alyante.CO_TabelleModulo;
	using SolraDex.Alyante.CO_TabelleModulo.Messages;
	using SolraDex.AlyCE.Dal;
    using SolraDex.AlyCE.Common;

	 /// <summary>
	 /// Contains biz operations for managing <see cref="ConfigStoricoCO"/> entities.
	 /// </summary>
	 public class ConfigStoricoCOBiz : BaseBiz<ConfigStoricoCO, ConfigStoricoCO.ConfigStoricoCOKey, ConfigStoricoCOSet>, IConfigStoricoCOBiz, ITypedBiz<ConfigStoricoCO, ConfigStoricoCO.ConfigStoricoCOKey, ConfigStoricoCOSet>, IBiz, IWithTransactionManagement, IBizReaderWithCache
	 {


       /// <summary>
       /// Restituisce tuttio i record che contengono la parametrizzazione
       /// </summary>
       /// <returns></returns>
       public IEnumerable<ConfigStoricoCO> GetAllConfigs()
       {
           // The current DAL must implement IDalSimpleSearchable, or this cast throws
           // InvalidCastException.
           IDalSimpleSearchable dal = (IDalSimpleSearchable)CurrentDal;
           var searchinfo = new SimpleSearchRequestInfo("ConfigStoricoCOSet");
           // Filters on the active flag, so only rows where it equals 1 are returned.
           searchinfo.AddSearch("CG1HFLGATTIVO", 1);
           var ret = dal.Search(searchinfo);
           // Cast is lazy, so a wrongly typed element throws only when the caller enumerates the
           // result.
           return ret.Cast<ConfigStoricoCO>();
       }

       /// <summary>
       /// Because the attribute passes true, any direct construction is a compile error. Instances
       /// come from BizFactory.
       /// </summary>
       [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
       public ConfigStoricoCOBiz()
       {
       }

       protected override string MetaDataBizName
       {
           get { return Informations.BizName; }
       }

       public static class Informations
       {
           public const string BizName = "ConfigStoricoCOBiz";
       }

	 }//end class
}
