/*
 * Describes the AgenziaCO endpoints for Swagger on top of V1MetadataController, which is given an
 * AgenziaCOController built with true. For item, delete and patch operations it also adds a
 * required integer path parameter named after the DTO's CodiceBanca property. If that property
 * cannot be found, it logs an error and throws.
 */
namespace SolraDex.FenriVia.CO_TabelleModulo.Metadata
{
	using System;
	using SolraDex.AlyCE.Services.Controllers;
	using SolraDex.AlyCE.Services.Controllers.Metadata;
	using DTO = SolraDex.FenriVia.CO_TabelleModulo.DTO;
	using Helpers = SolraDex.AlyCE.Common.Helpers;
	using Nancy.Swagger;
	using Nancy.Swagger.Services;
	using Swagger.ObjectModel;
	using SolraDex.AlyCE.Services.Common;
	using SolraDex.AlyCE.Services.Common.DTO;
	using WebApi.Shared;
	using Swagger.ObjectModel.Builders;
	
	public class AgenziaCOMetadataController : V1MetadataController<DTO.AgenziaCODTO>
	{
		public AgenziaCOMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
			: base(new Controllers.AgenziaCOController(true), modelCatalog, tagCatalog, searcher)
		{
		}

		protected override void OnRoutingDescriptionCreating(RequestContext context, OperationBuilder builder)
		{
			// The base description is built first, so the extra parameter is added on top of it.
			base.OnRoutingDescriptionCreating(context, builder);

			// Any other request context keeps only the base description.
			switch (context)
			{
				case RequestContext.Item:
				case RequestContext.Delete:
				case RequestContext.Patch:
					var property = DTOUtils.GetDTOProperty<DTO.AgenziaCODTO>("CodiceBanca");
					// The lookup runs each time one of these operations is described, so a missing
					// property fails here rather than producing a parameter without a name.
					if (property == null)
					{
						var message = string.Format("Expected dtoProperty for entityProperty '{0}' not found", "CodiceBanca");
						if (Logger.IsErrorEnabled()) Logger.Error("AgenziaCOMetadataController.OnRoutingDescriptionCreating: {0}", message);
						throw new ArgumentOutOfRangeException(message);
					}
					// The name is lowercased, so the property CodiceBanca becomes the path
					// parameter codicebanca.
					builder
						.Parameter(new Parameter()
						{
							Name = property.Name.ToLowerInvariant(),
							In = ParameterIn.Path,
							Description = "Codice banca: necessario perchè parte della chiave",
							Required = true,
							Type = Primitive.FromType(typeof(int)).Type
						});
					break;
			}
		}
	}	
}
