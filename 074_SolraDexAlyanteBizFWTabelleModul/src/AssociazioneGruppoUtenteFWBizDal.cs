/*
 * Data access class for AssociazioneGruppoUtenteFW records, built on the generic BaseDal with the
 * entity, key and set types; the only member it adds is the metadata biz name.
 */
using System.Data.Common;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Dal.Exceptions;
using SolraDex.Alyante.FW_TabelleModulo;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    /// <summary>
    /// DAL del DataBusinessObject AssociazioneGruppoUtenteFW
    /// </summary>
    public class AssociazioneGruppoUtenteFWBizDal : BaseDal<AssociazioneGruppoUtenteFW, AssociazioneGruppoUtenteFW.AssociazioneGruppoUtenteFWKey, AssociazioneGruppoUtenteFWSet>
    {
        #region Codice NON personalizzabile

        /// <summary>
        /// The name is a hard-coded literal rather than a shared constant.
        /// </summary>
        protected override string MetaDataBizName
        {
            get
            {
                return "AssociazioneGruppoUtenteFWBiz";
            }
        }

        #endregion
    }
}
