/*
 * Declares a WCF service operation that processes WFO events against a given SQL connection
 * string.
 */
using System.ServiceModel;
using SolraDex.AlyCE.Common.Configuration;

namespace SolraDex.AlyCE.Shared.Contracts.Services
{
    [ServiceContract]
    public interface IWFOServiceContract
    {
        [OperationContract]
        int ElaboraEventiWFO(string sqlConnection, out string error);
    }
}
