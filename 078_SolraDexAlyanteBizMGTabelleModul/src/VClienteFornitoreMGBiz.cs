/*
 * Business object for the customer and supplier view. It derives from the writable base biz, but
 * adding, updating and deleting all throw InvalidOperationException, so only the base class's read
 * operations remain usable. Instances are created through BizFactory.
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
	///  Biz supplied for BO 'VClienteFornitoreMG'
    /// </summary>
    public class VClienteFornitoreMGBiz :
        BaseBiz<VClienteFornitoreMG, VClienteFornitoreMG.VClienteFornitoreMGKey, VClienteFornitoreMGSet>,
		IVClienteFornitoreMGBiz
    {
        #region Public methods

        /// <summary>
        /// Adding is refused, whatever the reload flag; the message names the rejected operation.
        /// </summary>
        protected override VClienteFornitoreMG AddImplementation(VClienteFornitoreMG item, bool reload)
        {
            throw new InvalidOperationException("AddImplementation");
        }

        /// <summary>
        /// Deletion is refused, so it never returns a result.
        /// </summary>
        protected override bool DeleteImplementation(VClienteFornitoreMG item)
        {
            throw new InvalidOperationException("DeleteImplementation");
        }

        /// <summary>
        /// Updating is refused the same way as adding.
        /// </summary>
        protected override VClienteFornitoreMG UpdateImplementation(VClienteFornitoreMG item, bool reload)
        {
            throw new InvalidOperationException("UpdateImplementation");
        }
        
        #endregion

        #region Construction

        /// <summary>
        /// The error-level Obsolete attribute blocks direct construction in code, while the factory
        /// can still create the object by reflection.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public VClienteFornitoreMGBiz()
        {
        }

        #endregion

        #region Overrides

        /// <summary>
        /// Matches Informations.BizName below.
        /// </summary>
        protected override string MetaDataBizName
        {
            get { return "VClienteFornitoreMGBiz"; }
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
            public const string BizName = "VClienteFornitoreMGBiz";
        }

        #endregion
    }
}
