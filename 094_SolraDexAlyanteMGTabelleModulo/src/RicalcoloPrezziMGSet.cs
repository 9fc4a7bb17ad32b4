/*
 * Holds RicalcoloPrezziMG entities in a typed EntityCollection; it can be built empty, from an
 * existing list, or from one base entity handed to the base constructor.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System.Collections.Generic;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Shared;
	using SolraDex.AlyCE.Shared.Contracts;
    
	[DataContract()]
    public class RicalcoloPrezziMGSet : EntityCollection<RicalcoloPrezziMG>
    {
        public RicalcoloPrezziMGSet() { }

        public RicalcoloPrezziMGSet(List<RicalcoloPrezziMG> list) : base(list) 
        { 
        }

        /// <summary>
        /// The cast to IEntity makes the call pick the base constructor that takes that interface.
        /// </summary>
        public RicalcoloPrezziMGSet(BaseEntity entity) : base((IEntity)entity) 
        { 
        }
    }
}
