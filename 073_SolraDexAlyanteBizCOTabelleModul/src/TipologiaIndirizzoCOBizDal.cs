/*
 * Declares the data-access class for TipologiaIndirizzoCO entities by binding the generic BaseDal
 * to its entity, key and set types. Apart from the metadata name, its behaviour comes from the
 * base class.
 */
using System.Data.Common;
using System.Diagnostics.CodeAnalysis;
using SolraDex.Alyante.Biz.CO_TabelleModulo.Biz.Custom.Extensions;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel.ChangeTracking;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.DataAccess;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
    /// <summary>
    /// Biz di accesso ai dati per TipologiaIndirizzoCO
    /// </summary>
    public class TipologiaIndirizzoCOBizDal : BaseDal<TipologiaIndirizzoCO, TipologiaIndirizzoCO.TipologiaIndirizzoCOKey, TipologiaIndirizzoCOSet>
    {
        /// <summary>
        /// <see cref="BaseDal{TEntityType,TKeyType,TSetType}"/>
        /// </summary>
        protected override string MetaDataBizName
        {
            // Returns the biz name with the Biz suffix, not this class's own BizDal name.
            get { return "TipologiaIndirizzoCOBiz"; }
        }
    }
}
