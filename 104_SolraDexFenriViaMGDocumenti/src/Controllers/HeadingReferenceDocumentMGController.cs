/*
 * Declares an API controller that adds no behaviour of its own and only forwards its two
 * constructors to the V1Controller base.
 */
using System.Dynamic;
using OperationContext = SolraDex.AlyCE.Services.Common.OperationContext;
using SolraDex.FenriVia.MG_Documenti.DTO;


namespace SolraDex.FenriVia.MG_Documenti.Controllers
{ 
  #region Class: HeadingReferenceDocumentMGController

  public class HeadingReferenceDocumentMGController : SolraDex.AlyCE.Services.Controllers.V1Controller
  {
  
    #region Methods: Constructors 

        public HeadingReferenceDocumentMGController() : base() { }

        /// <summary>
        /// The flag goes straight to the base; the metadata controller builds its instance this
        /// way, passing true.
        /// </summary>
        internal HeadingReferenceDocumentMGController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration) { }

    #endregion

  }
  #endregion

}
