/*
 * Declares the data-access class for ValutaCO entities by binding BaseDal to the ValutaCO entity,
 * key and set types. It overrides only the metadata name.
 */
using System.Data.Common;
using System.Diagnostics.CodeAnalysis;
using SolraDex.Alyante.Biz.CO_TabelleModulo.Utilities;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel.ChangeTracking;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
    /// <summary>
    /// Biz di accesso ai dati per ValutaCO
    /// </summary>
    public class ValutaCOBizDal : BaseDal<ValutaCO, ValutaCO.ValutaCOKey, ValutaCOSet>
    {
        /// <summary>
        /// <see cref="BaseDal{TEntityType,TKeyType,TSetType}"/>
        /// </summary>
        protected override string MetaDataBizName
        {
            // Returns the biz name ValutaCOBiz rather than the class name ValutaCOBizDal.
            get { return "ValutaCOBiz"; }
        }
    }
}
