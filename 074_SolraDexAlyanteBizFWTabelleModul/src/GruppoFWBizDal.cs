/*
 * Data access class for GruppoFW records on the generic BaseDal; it only adds the metadata biz
 * name.
 */
using System.Data.Common;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.Exceptions;
using SolraDex.Alyante.FW_TabelleModulo;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    /// <summary>
    /// DAL del DataBusinessObject GruppoFW
    /// </summary>
    public class GruppoFWBizDal : BaseDal<GruppoFW, GruppoFW.GruppoFWKey, GruppoFWSet>
    {
        #region Codice NON personalizzabile

        /// <summary>
        /// Hard-coded literal, not a shared constant.
        /// </summary>
        protected override string MetaDataBizName
        {
            get
            {
                return "GruppoFWBiz";
            }
        }

        #endregion
    }
}
