/*
 * Exposes long-running jobs to the service layer: it maps a request body to a job DTO, queues the
 * job, reports its status and returns its output. MapDTO reads the body twice: first as a plain
 * JobDTO to get JobName, then as the DTO type that AutoMapper maps from the entity type registered
 * for that job name. CreateJob builds a LongOperation from the DTO and fills its startup entity
 * through the biz object created by LongOperationBizFactory. It applies optional report and
 * exclusivity settings, then hands the operation to Manager.Current. GetJobStatus and GetResources
 * look up an operation by its Guid through StatusManager, and GetResources then reads outputs
 * through OutputManager. The three public methods log any exception and rethrow it.
 */
namespace SolraDex.AlyCE.Services.Managers
{
    #region NameSpaces
    using System;
    using System.ComponentModel.DataAnnotations;
    using System.IO;
    using System.Linq;
    using global::SolraDex.AlyCE.Biz.Manager;
    using global::SolraDex.AlyCE.Common.Messages;
    using global::SolraDex.AlyCE.DomainModel;
    using global::SolraDex.AlyCE.LongOperation.MetaData.ExtendedProperties;
    using global::SolraDex.AlyCE.LongOperationEngine;
    using global::SolraDex.AlyCE.LongOperationEngine.Biz;
    using global::SolraDex.AlyCE.MetaData.DescriptorsProvider;
    using global::SolraDex.AlyCE.Services.Common;
    using global::SolraDex.AlyCE.Services.Common.DTO;
    using global::SolraDex.AlyCE.Services.Common.Exceptions;
    using global::SolraDex.AlyCE.Services.Common.Params;
    using global::SolraDex.AlyCE.Services.Common.Results;
    using global::SolraDex.AlyCE.Services.Managers.Services;
    using global::WebApi.Shared;

    using DateTime = System.DateTime;
    #endregion

    public class JobManager : BaseManagerWithSession, IJobManager
    {
        /// <summary>
        /// This is an explicit interface implementation, so it is reachable only through an
        /// IJobManager reference.
        /// </summary>
        IJobDTO IJobManager.MapDTO(string body)
        {
            // 00: map
            IJobDTO result = DTOUtils.Map<JobDTO>(body, false);
            // When the first map yields null, null is returned before any descriptor or type map
            // lookup.
            if (result == null)
                return null;

            #region 01: assert

            // 00: resolve EntityType from JobName
            var descriptorProvider = FrameworkServices.DescriptorProvider;
            var jobName = result.JobName;
            // JobName must equal a root entity name known to the descriptor provider; otherwise
            // the request is rejected as bad.
            var entityDescriptor = descriptorProvider.FindDescriptorsFromRootEntityName(jobName);
            if (entityDescriptor == null)
            {
                var msg = $"EntityLOP not found for EntityName '{jobName}";
                if (Logger.IsErrorEnabled())
                    Logger.Error($"{msg}': RootEntityName not found");

                throw new BadRequestException(msg);
            }

            // Only the first server activation entry is used. First() throws
            // InvalidOperationException if the descriptor has none.
            var info = entityDescriptor.RetriveActivationInfoServer().First();
            var entityType = info.ResolveType();

            // 01: resolve EntityDTO from EntityType
            var matchMap = global::AutoMapper.Mapper.Configuration
                                                .GetAllTypeMaps()
                                                .SingleOrDefault(map => map.SourceType == entityType);
            // The search runs over the static Mapper configuration, so AutoMapper must already be
            // configured. No map from the entity type gives this BadRequestException, while two or
            // more maps make SingleOrDefault throw InvalidOperationException instead.
            if (matchMap == null)
            {
                var msg = $"EntityDTO not found for EntityType '{entityType}'";
                if (Logger.IsErrorEnabled())
                    Logger.Error($"{msg}': TypeMap not found");

                throw new BadRequestException(msg);
            }

            // The destination of the entity's map is taken as the concrete DTO type, and the body
            // is deserialized again into it. The "as" cast yields null if that type does not
            // implement IJobDTO.
            var dtoType = matchMap.DestinationType;

            #endregion

            // 02: map
            result = DTOUtils.Map(body, false, dtoType) as IJobDTO;

            // 03: out
            return result;
        }

        /// <summary>
        /// Builds a runnable, immediate, unreserved operation with a new Guid and the local request
        /// time. The biz name is formed from JobName, so "Invoice" becomes "InvoiceBiz", and a
        /// missing JobType becomes "UNKWN".
        /// </summary>
        private static LongOperation CreateDefault(IJobDTO dto)
        {
            if (dto == null)
                throw new ArgumentNullException("dto");

            var jobName = dto.JobName;
            if (string.IsNullOrEmpty(jobName))
                throw new ArgumentException("JobName null", "dto");

            var jobType = dto.JobType;
            if (string.IsNullOrEmpty(jobType))
                jobType = "UNKWN";

            var bizName = $"{jobName}Biz";
            if (Logger.IsDebugEnabled())
                Logger.Debug("JobManager.CreateDefault: bizName='{0}'", bizName);

            // A new Guid on each call makes every job distinct. CreateJob returns this Guid, and
            // the status and resources calls take it back.
            var operationId = new LongOperationId { OperationId = Guid.NewGuid() };

            var operation = new LongOperation()
            {
                Id = operationId,
                Description = jobName,
                ElaborationType = jobType,
                BizName = bizName,
                RequestDateTime = DateTime.Now,
                IsRunnable = true,
                IsImmediate = true,
                IsReserved = false
            };

            if (Logger.IsDebugEnabled())
                Logger.Debug("JobManager.CreateDefault: operationId='{0}'", operationId);

            return operation;
        }

        // cannot type params otherwise service stack reflection binding will fail
        public CreateJobResult CreateJob(CreateJobParams @params)
        {
            // Any exception below, including ArgumentNullException from CreateDefault when JobDTO
            // is null, is logged by the catch block and rethrown unchanged.
            if (@params == null)
                throw new ArgumentNullException("params");

            try
            {
                // 00: dto
                var dto = @params.JobDTO;
                var operation = CreateDefault(dto);

                // 01: biz servicestack
                var factory = new LongOperationBizFactory();
                // A null biz from the factory is turned into BadRequestException, so the job is
                // never queued without one.
                var longOperationBiz = factory.Create(operation);
                if (longOperationBiz == null)
                {
                    var msg = $"LongOperationBiz '{operation.BizName}' creation failed: longOperationBiz null";
                    if (Logger.IsErrorEnabled())
                        Logger.Error("JobManager.CreateJob: {0}", msg);

                    throw new BadRequestException(msg);
                }

                Logger.Debug("JobManager.CreateJob: LongOperationBiz '{0}' created", operation.BizName);

                // 02: startupParameter
                var entity = longOperationBiz.InternalCreateNewDTO();
                // The job DTO is mapped onto the blank entity the biz created, so the startup
                // parameter has that biz's entity type and carries the DTO's values. This needs an
                // IJobDTO-to-BaseEntity map.
                var startupParameter = AutoMapper.Mapper.Map<IJobDTO, BaseEntity>(dto, entity);
                operation.StartupParameter = startupParameter;

                if (Logger.IsDebugEnabled())
                    Logger.Debug("JobManager.CreateJob: StartupParameter '{0}' configured", startupParameter);

                // 03: reportName
                var additionalParams = @params.AdditionalParams;
                var reportName = Keys.TryGet(additionalParams, "reportName");
                // A non-empty "reportName" entry requests report output; the format is always PDF.
                if (!string.IsNullOrEmpty(reportName))
                {
                    var format = ReportFormat.Pdf;
                    operation.OutputConfig = new OutputConfigRequest
                    {
                        ReportName = reportName,
                        IsReportOutputRequested = true,
                        ReportFormat = format
                    };

                    if (Logger.IsDebugEnabled())
                        Logger.Debug("JobManager.CreateJob: ReportName='{0}',  ReportFormat='{1}'", reportName, format);
                }

                // 04: isExclusiveExecutionRequest
                var exclusiveStr = Keys.TryGet(additionalParams, "exclusive");
                if (!string.IsNullOrEmpty(exclusiveStr))
                {
                    // Only "true" in any letter case gives true. Any other non-empty value, such
                    // as "yes" or "1", sets the flag to false, and an absent or empty entry leaves
                    // the property untouched.
                    var isExclusive = string.Equals(bool.TrueString, exclusiveStr, StringComparison.OrdinalIgnoreCase);
                    if (Logger.IsDebugEnabled())
                        Logger.Debug("JobManager.CreateJob: IsExclusiveExecutionRequest='{0}'", isExclusive);

                    operation.IsExclusiveExecutionRequest = isExclusive;
                }

                // Execute: Base proc
                Manager manager = Manager.Current;
                var enqueueResultWrapper = manager.StartLongOperation(operation);
                // Failing to enqueue is reported through the result, not by an exception, and
                // carries the errors taken from the session's message bag.
                if (!enqueueResultWrapper.IsEnqueued)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("JobManager.CreateJob: LongOperation '{0}' NOT enqueued", operation.Id);

                    var messages = Session.MessageBag.TakeErrors();
                    // fast exit
                    if (!messages.Any())
                    {
                        var validationResult = new ValidationResult("Job not enqueued");
                        messages.Add(new Message(validationResult));
                    }

                    return new CreateJobResult(messages);
                }

                var jobId = operation.Id;
                if (Logger.IsDebugEnabled())
                    Logger.Debug("JobManager.CreateJob: LongOperation '{0}' enqueued", jobId);

                // On success the result holds only the Guid, which the caller passes to
                // GetJobStatus and GetResources.
                return new CreateJobResult(jobId.OperationId);
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("JobManager.Create => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }

                // Using "throw;" keeps the original stack trace, and exceptions such as
                // BadRequestException reach the caller with their type intact.
                throw;
            }
        }

        public GetJobStatusResult GetJobStatus(GetJobStatusParams @params)
        {
            if (@params == null)
                throw new ArgumentNullException("params");

            try
            {
                var meneger = StatusManager.Current;
                var jobId = new LongOperationId { OperationId = @params.Id };

                // Unlike GetResources, this method does not check for an unknown id; the operation
                // info goes straight to JobStatusDTO.Map.
                return new GetJobStatusResult(JobStatusDTO.Map(meneger.GetOperationInfo(jobId)));
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("JobManager.GetJobStatus => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }

                throw;
            }
        }

        /// <summary>
        /// Checks run in this order: the job exists (else NotFoundException), it has Completed
        /// (else BadRequestException), and it succeeded (else BadRequestException). Outputs are
        /// then handled by count: none gives a null path, several are zipped, and exactly one is
        /// returned by path.
        /// </summary>
        public GetResourcesResult GetResources(GetResourcesParams @params)
        {
            if (@params == null)
                throw new ArgumentNullException("params");

            try
            {
                var meneger = StatusManager.Current;
                var jobId = new LongOperationId { OperationId = @params.Id };
                var jobInfo = meneger.GetOperationInfo(jobId);
                if (jobInfo == null)
                {
                    var msg = $"Job '{jobId.OperationId}' not found";
                    if (Logger.IsErrorEnabled())
                        Logger.Error(msg);

                    throw new NotFoundException(msg);
                }

                if (jobInfo.ExecutingStatus != ExecutingStatus.Completed)
                {
                    var msg = $"Job '{jobId.OperationId}' not completed";
                    if (Logger.IsErrorEnabled())
                        Logger.Error($"{msg}: ExecutingStatus='{jobInfo.ExecutingStatus}'");

                    throw new BadRequestException(msg);
                }

                if (jobInfo.OperationResult != OperationResult.Success)
                {
                    var msg = $"Job '{jobId.OperationId}' completed not successfully";
                    if (Logger.IsErrorEnabled())
                        Logger.Error($"{msg}: OperationResult='{jobInfo.OperationResult}'");

                    throw new BadRequestException(msg);
                }

                // get result
                var manager = OutputManager.Current;
                var outputs = manager.GetOperationOutput(jobId);
                if (outputs.Count == 0)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("Job '{0}' completed successfully, but no content found", jobId.OperationId);

                    // The cast to string selects the path constructor overload for the null
                    // argument.
                    return new GetResourcesResult((string)null);
                }

                if (outputs.Count > 1)
                {
                    if (Logger.IsDebugEnabled())
                        Logger.Debug("Zipping '{0}' OutputItems", outputs.Count);

                    // For example, three output items come back as one archive built by
                    // ZipArchiveService; the individual paths are not checked on disk.
                    return new GetResourcesResult(ZipArchiveService.Create(outputs));
                }

                // Single() cannot fail here, because the count is exactly one.
                var output = outputs.Single();
                var outputPath = output.OutputPath;
                if (!File.Exists(outputPath))
                {
                    var msg = $"Job '{jobId.OperationId}' completed successfully, but expected output not found";
                    if (Logger.IsErrorEnabled())
                        Logger.Error($"{msg}: OutputPath='{outputPath}'");

                    throw new NotFoundException(msg);
                }

                return new GetResourcesResult(outputPath);
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("JobManager.GetResources => error thrown: '{0}'", ex.Message);
                    Logger.Error(ex);
                }

                throw;
            }
        }
    }
}
