/*
 * Carries the integer user id sent to request that user's groups, serialized as a data contract
 * whose single member keeps the name idUtente.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
    using SolraDex.AlyCE.DomainModel;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.Alyante.FW_TabelleModulo;
    
    
    /// <summary>
    /// Request for GetGroupsByUtenteResult
    /// </summary>
    [DataContractAttribute(IsReference=true)]
    public class GetGroupsByUtenteRequest
    {
        [DataMemberAttribute()]
        public int idUtente
        {
            get;
            set;
        }
    }
}
