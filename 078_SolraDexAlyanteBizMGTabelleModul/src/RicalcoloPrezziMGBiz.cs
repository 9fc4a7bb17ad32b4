/*
 * Read-only business object for price recalculation. Its one operation checks that a company value
 * and processing date are set, then delegates to the typed data access layer and returns a single
 * record. Key-based reads throw, and instances are meant to come from BizFactory rather than the
 * constructor.
 */
using System;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Common.Authorization;
using SolraDex.Alyante.MG_TabelleModulo;

namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    /// <summary>
	///  Biz supplied for BO 'RicalcoloPrezziMG'
    /// </summary>
    public class RicalcoloPrezziMGBiz :
        BaseReadOnlyBiz<RicalcoloPrezziMG, RicalcoloPrezziMG.RicalcoloPrezziMGKey, RicalcoloPrezziMGSet>,
		IRicalcoloPrezziMGBiz
    {
        #region Util

        /// <summary>
        /// Casts the base DAL to the price-recalculation type; a DAL of another type throws
        /// InvalidCastException.
        /// </summary>
        private RicalcoloPrezziMGBizDal CurrentTypedDal
        {
            get
            {
                return (RicalcoloPrezziMGBizDal)(CurrentDal);
            }
        }

        #endregion

        #region Private Methods
        
        /// <summary>
        /// Reading by key is not supported and always throws.
        /// </summary>
        protected override RicalcoloPrezziMG ReadImplementation(RicalcoloPrezziMG.RicalcoloPrezziMGKey key, IDeserializationLevel dlevel)
        {
            throw new NotImplementedException("This biz does not support this method!");
        }

        #endregion
        #region Public Methods

		  public RicalcoloPrezziMG RicalcoloPrezzi(RicalcoloPrezziParams @params)
        {
            // Zero counts as an unset Ditta; validation happens before the DAL is touched.
            if(@params.Ditta == 0)
            {
                throw new ArgumentException("Ditta not set");
            }
            if(@params.DataElaborazione == null)
            {
                throw new ArgumentException("Data elaborazione not set");
            }
            // Returns one record, not a set, as produced by the DAL.
            return CurrentTypedDal.RicalcoloPrezzi(@params);
		  }
		  
        #endregion
        
        #region Construction

        /// <summary>
        /// With the error flag, calling this constructor in code fails compilation, while factory
        /// creation by reflection is still allowed.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public RicalcoloPrezziMGBiz()
        {
        }

        #endregion

        #region Overrides

        /// <summary>
        /// Kept equal to Informations.BizName so metadata and clients use one name.
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return "RicalcoloPrezziMGBiz"; }
        }

        #endregion

        #region Informations

        /// <summary>
        /// Informations for client application.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// The name of biz that this type implements.
            /// </summary>
            public const string BizName = "RicalcoloPrezziMGBiz";
        }

        #endregion        
    }
}
