using System;
using System.Data.Common;
using System.Diagnostics.CodeAnalysis;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.ChangeTracking;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.DataAccess;

namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
    /// <summary>
    /// Business class per il recupero dei dati in MasterRegistrazioneCO
    /// </summary>
    public class MasterRegistrazioneCOBiz : BaseBiz<MasterRegistrazioneCO, MasterRegistrazioneCO.MasterRegistrazioneCOKey, MasterRegistrazioneCOSet>, IMasterRegistrazioneCOBiz
    {
        /// <summary>
        /// Informazioni della Biz
        /// </summary>
        public new static class Informations
        {
            /// <summary>
            /// Nome della biz
            /// </summary>
            public const string BizName = "MasterRegistrazioneCOBiz";
        }

        /// <summary>
        /// Utilizzare <see cref="BizFactory"/> per creare una nuova instanza.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public MasterRegistrazioneCOBiz()
        {
        }

        /// <summary>
        /// <see cref="BaseBiz{TEntity, TKey, TSet}"/>
        /// </summary>
        protected override string MetaDataBizName
        {
            // Kept equal to Informations.BizName and to the name used by
            // MasterRegistrazioneCOBizDal, so both classes resolve the same metadata.
            get { return "MasterRegistrazioneCOBiz"; }
        }
    }

    /// <summary>
    /// Biz di accesso ai dati per MasterRegistrazioneCO
    /// </summary>
    public class MasterRegistrazioneCOBizDal : BaseDal<MasterRegistrazioneCO, MasterRegistrazioneCO.MasterRegistrazioneCOKey, MasterRegistrazioneCOSet>
    {
        /// <summary>
        /// <see cref="BaseDal{TEntityType,TKeyType,TSetType}"/>
        /// </summary>
        protected override string MetaDataBizName
        {
            // Same metadata name as MasterRegistrazioneCOBiz, so the biz and its data-access class
            // describe one entity.
            get { return "MasterRegistrazioneCOBiz"; }
        }
    }
}
