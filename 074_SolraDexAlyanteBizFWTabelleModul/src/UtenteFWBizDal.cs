/*
 * Data access class for UtenteFW records on the generic BaseDal; it only adds the metadata biz
 * name.
 */
using System.Data.Common;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.Exceptions;
using SolraDex.Alyante.FW_TabelleModulo;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    /// <summary>
    /// DAL del DataBusinessObject UtenteFW
    /// </summary>
    public class UtenteFWBizDal : BaseDal<UtenteFW, UtenteFW.UtenteFWKey, UtenteFWSet>
    {
        #region Codice NON personalizzabile

        /// <summary>
        /// Hard-coded literal, not a shared constant.
        /// </summary>
        protected override string MetaDataBizName
        {
            get
            {
                return "UtenteFWBiz";
            }
        }

        #endregion
    }
}
