/*
 * Read-only business object for stock records. Its one operation validates the recalculation
 * parameters and passes them to its data access layer. Single-record reads throw, and instances
 * must come from BizFactory because the public constructor cannot be called directly.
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
	///  Biz supplied for BO 'GiacenzaMG'
    /// </summary>
    public class GiacenzaMGBiz :
        BaseReadOnlyBiz<GiacenzaMG, GiacenzaMG.GiacenzaMGKey, GiacenzaMGSet>,
		IGiacenzaMGBiz
    {
        #region Util

        /// <summary>
        /// Casts the base DAL to the stock-specific type; any other DAL type throws
        /// InvalidCastException.
        /// </summary>
        private GiacenzaMGBizDal CurrentTypedDal
        {
            get
            {
                return (GiacenzaMGBizDal)(CurrentDal);
            }
        }

        #endregion

        #region Private Methods
        
        /// <summary>
        /// Reading by key is unsupported and always throws.
        /// </summary>
        protected override GiacenzaMG ReadImplementation(GiacenzaMG.GiacenzaMGKey key, IDeserializationLevel dlevel)
        {
            throw new NotImplementedException("This biz does not support this method!");
        }

        #endregion
        #region Public Methods

		  public GiacenzaMGSet RicalcoloGiacenza(RicalcoloGiacenzaParams @params)
        {
            // A Ditta of zero counts as not set; both checks throw before any DAL call.
            if(@params.Ditta == 0)
            {
                throw new ArgumentException("Ditta not set");
            }
            if(@params.DataElaborazione == null)
            {
                throw new ArgumentException("Data elaborazione not set");
            }

                // Returns whatever set the DAL produces for the recalculation.
                return CurrentTypedDal.RicalcoloGiacenze(@params);
		  }
		  
        #endregion
        
        #region Construction

        /// <summary>
        /// The error flag on Obsolete makes direct construction a compile error, while factory
        /// creation by reflection still works.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public GiacenzaMGBiz()
        {
        }

        #endregion

        #region Overrides

        /// <summary>
        /// Matches Informations.BizName so metadata lookup and client code use the same name.
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return "GiacenzaMGBiz"; }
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
            public const string BizName = "GiacenzaMGBiz";
        }

        #endregion        
    }
}
