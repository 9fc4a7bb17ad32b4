/*
 * Describes the job endpoints to Swagger by extending the generic metadata controller's hooks for
 * mappings, tag, model and routing. Each override first runs the base version and then adds
 * job-specific detail. The two engine enums are mapped to integers, and the JobStatusDTO schema is
 * registered with their allowed values. The create, status and resources operations are documented
 * under the controller's tag. Operation ids come from the JobController instance passed to the
 * base constructor, so the Describe keys and the operation ids share the same names.
 */
using System;
using System.Linq;
using Nancy.Swagger;
using Nancy.Swagger.Services;
using Swagger.ObjectModel;
using Swagger.ObjectModel.Builders;
using StatusCodes = Nancy.HttpStatusCode;

using WebApi.Shared;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Controllers.Helpers;

namespace SolraDex.AlyCE.Services.Controllers.Metadata
{

    public class JobMetadataController : V1MetadataController<JobDTO>
    {

        /// <summary>
        /// Builds its own JobController and hands it to the base; OnRoutingDescriptionsCreated
        /// later casts Controller back to that type to read the operation names.
        /// </summary>
        public JobMetadataController(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(new JobController(true), modelCatalog, tagCatalog, searcher) { }

        protected override void OnMappingsCreated()
        {
            base.OnMappingsCreated();

            // Both enum types are mapped to int in the schema, matching the value lists that
            // FormatEnum places on the JobStatusDTO properties in OnModelCreated.
            this.AddSwaggerMapping<SolraDex.AlyCE.LongOperationEngine.ExecutingStatus, int>();
            this.AddSwaggerMapping<SolraDex.AlyCE.LongOperationEngine.OperationResult, int>();
        }

        protected override void OnTagCreated()
        {
            base.OnTagCreated();

            Tag.Description = "job e long running operations";
        }

        protected override void OnModelCreated()
        {
            base.OnModelCreated();

            Model.Description = "Job schedulabile per l'esecuzione asincrona";

            // * JobStatusDTO
            var statusModel = ModelCatalog.AddModel<JobStatusDTO>();
            statusModel.Description = "Stato di avanzamento del job";
            // Single throws InvalidOperationException unless exactly one property has this exact,
            // case-sensitive name, so renaming the DTO property makes model creation fail instead
            // of silently dropping the enum values.
            statusModel.Properties.Single(p => string.Equals("ExecutingStatus", p.Name)).Enum = this.FormatEnum<SolraDex.AlyCE.LongOperationEngine.ExecutingStatus>();
            statusModel.Properties.Single(p => string.Equals("OperationResult", p.Name)).Enum = this.FormatEnum<SolraDex.AlyCE.LongOperationEngine.OperationResult>();
        }

        protected override void OnRoutingDescriptionsCreated()
        {
            base.OnRoutingDescriptionsCreated();

            // The cast holds because the constructor passed a JobController to the base.
            var controller = (JobController)Controller;

            // Describe is indexed by operation name, so each key is the same string used as the
            // OperationId. Creation is documented as 202 Accepted with a Location header carrying
            // the new job's id, not as a DTO body.
            this.Describe[controller.CreateOp] = description => description.AsSwagger(with =>
                with.Operation(op => 
                    op.DefaultDTO().OperationId(controller.CreateOp)
                     .Tag(this.Tag.Name).Summary("Create job").Description("Schedula un job per l'esecuzione asincrona")
                     .BodyParameter(b => b.Name("body").Schema<JobDTO>().Description("Il job da schedulare"))
                     .Response((int)StatusCodes.Accepted, r => r.Description("Messaggio di avvenuta creazione del job")
                                                                .Header("Location", new Header { Description = "L'id (in formato URI) del job appena schedulato" }))
            ));

            // The status operation takes jobId as a required path string and documents 200 with a
            // JobStatusDTO, 400 for an id that is not a GUID, and 404 for an unknown job.
            this.Describe[controller.GetStatusOp] = description => description.AsSwagger(with =>
                with.Operation(op => op.DefaultDTO(true).OperationId(controller.GetStatusOp)
                     .Tag(this.Tag.Name).Summary("Get stato job").Description("Recupera lo stato corrente del job")
                     .Parameters(new Parameter
                     {
                         Name = "jobId",
                         Description = "L'id del job di cui recuperare lo stato corrente",
                         In = ParameterIn.Path,
                         Type = Primitive.FromType(typeof(string)).Type,
                         Required = true
                     })
                     .Response((int)StatusCodes.OK, r => r.Schema<JobStatusDTO>().Description("Lo stato corrente del job"))
                     .Response((int)StatusCodes.BadRequest, r => r.Description("Se l'id del job non è in un formato GUID valido"))
                     .Response((int)StatusCodes.NotFound, r => r.Description("Se il job non è stato trovato"))
            ));

            // Unlike the other two operations, this one starts from Default rather than DefaultDTO
            // and lists gzip and zip as produced types, so Swagger shows an archive download
            // instead of a DTO schema.
            this.Describe[controller.GetResourcesOp] = description => description.AsSwagger(with =>
                with.Operation(op => op.Default().OperationId(controller.GetResourcesOp)
                     .Tag(this.Tag.Name).Summary("Get risorse job").Description("Recupera le risorse prodotte da un job la cui lavorazione è stata terminata")
                     .ConsumeMimeTypes("application/json", "application/xml")
                     .ProduceMimeTypes("application/gzip", "application/zip")
                     .Parameters(new Parameter
                     {
                         Name = "jobId",
                         Description = "L'id del job di cui recuperare le risorse prodotte",
                         In = ParameterIn.Path,
                         Type = Primitive.FromType(typeof(string)).Type,
                         Required = true
                     })
                     .Response((int)StatusCodes.OK, r => r.Description("Se le risorse sono state prodotte"))
                     .Response((int)StatusCodes.BadRequest, r => r.Description("Se l'id del job non èn un formato GUID valido"))
                     .Response((int)StatusCodes.NotFound, r => r.Description("Se le risorse sono state prodotte, ad esempio perchè il job è ancora in lavorazione"))
            ));
        }
    }
}
