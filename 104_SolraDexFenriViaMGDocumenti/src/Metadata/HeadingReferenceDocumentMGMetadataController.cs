/*
 * Publishes Swagger metadata for HeadingReferenceDocumentMGDTO by handing the V1MetadataController
 * base a controller to describe, together with the injected model catalog, tag catalog and
 * connection string searcher.
 */
using Nancy.Swagger;
using Nancy.Swagger.Services;
using System.Dynamic;
using SolraDex.FenriVia.MG_Documenti.Controllers;
using SolraDex.FenriVia.MG_Documenti.DTO;
using WebApi.Shared;


namespace SolraDex.FenriVia.MG_Documenti.Metadata
{
  #region Class: HeadingReferenceDocumentMGMetadataController

  public class HeadingReferenceDocumentMGMetadataController : AlyCE.Services.Controllers.Metadata.V1MetadataController<HeadingReferenceDocumentMGDTO>
  {
    #region Methods: Constructors 
        /// <summary>
        /// Each metadata controller creates its own HeadingReferenceDocumentMGController, passing
        /// true through to V1Controller as disableRoutingConfiguration.
        /// </summary>
        public HeadingReferenceDocumentMGMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
      : base(new HeadingReferenceDocumentMGController(true), modelCatalog, tagCatalog, searcher) { }

    #endregion
  }
  #endregion

}
