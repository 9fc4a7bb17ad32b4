/*
 * Wraps the list of GruppoFW groups returned for a user in a serializable result. Only Result is a
 * data member, and Groups simply reads it back under another name.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.DomainModel;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using SolraDex.Alyante.FW_TabelleModulo;
    
    
    /// <summary>
    /// Result for GetGroupsByUtente
    /// </summary>
    [DataContractAttribute(IsReference=true)]
    public class GetGroupsByUtenteResult
    {
        /// <summary>
        /// Default constructor;
        /// </summary>
        public GetGroupsByUtenteResult()
        {
        }
        
        /// <summary>
        /// Container for Result.
        /// </summary>
        [DataMemberAttribute()]
        public System.Collections.Generic.IList<SolraDex.Alyante.FW_TabelleModulo.GruppoFW> Result
        {
            get;
            set;
        }
        
        /// <summary>
        /// Full constructor.
        /// </summary>
        public GetGroupsByUtenteResult(System.Collections.Generic.IList<SolraDex.Alyante.FW_TabelleModulo.GruppoFW> result)
        {
            // Stores the given list reference itself, so later changes to that list show through
            // Result and Groups.
            this.Result = result;
        }
        
        /// <summary>
        /// Groups
        /// </summary>
        public System.Collections.Generic.IList<SolraDex.Alyante.FW_TabelleModulo.GruppoFW> Groups
        {
            // Read-only alias with no DataMember attribute, so it is not serialized and returns
            // null whenever Result is null.
            get
            {
                return this.Result;
            }
        }
    }
}
