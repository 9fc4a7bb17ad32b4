/*
 * Specializes BaseBiz for PortoMG behind IPortoMGBiz; MetaDataBizName returns
 * Informations.BizName, a public const that other code can read without creating a biz.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    using System;
    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Exceptions;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Common.DomainModel;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Dal;

    public class PortoMGBiz : BaseBiz<PortoMG, PortoMG.PortoMGKey, PortoMGSet>, IPortoMGBiz
    {
        /// <summary>
        /// Direct calls of this constructor are compile errors because Obsolete is given true;
        /// build instances through BizFactory, as the message says.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public PortoMGBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get
            {
                return Informations.BizName;
            }
        }

        public static class Informations
        {
            public const string BizName = "PortoMGBiz";
        }
    }
}
