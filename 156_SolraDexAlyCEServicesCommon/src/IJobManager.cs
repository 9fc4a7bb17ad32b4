/*
 * Handles jobs. MapDTO parses a request body into a job DTO, and the other methods create jobs,
 * report their status and list resources.
 */
using SolraDex.AlyCE.LongOperationEngine;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;

namespace SolraDex.AlyCE.Services.Common
{
    public interface IJobManager
    {
        IJobDTO MapDTO(string body);
        CreateJobResult CreateJob(CreateJobParams @params);
        GetJobStatusResult GetJobStatus(GetJobStatusParams @params);
        GetResourcesResult GetResources(GetResourcesParams @params);
    }
}
