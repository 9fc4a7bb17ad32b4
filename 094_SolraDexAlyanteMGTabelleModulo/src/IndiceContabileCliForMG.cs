/*
 * Holds a typed collection of IndiceContabileCliForMG entities, created empty, from a list, or
 * from an owning entity that goes to the base collection. It has no attach override, so this class
 * never sets a Parent on items itself. The validation class declares no rules.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using System.Security.Cryptography;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Services.Messages;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.Shared.Contracts;

    #region Generated code

    [DataContract]
    public class IndiceContabileCliForMGSet : EntityCollection<IndiceContabileCliForMG>
    {
        public IndiceContabileCliForMGSet()
        {
        }

        public IndiceContabileCliForMGSet(System.Collections.Generic.List<IndiceContabileCliForMG> list)
            : base(list)
        {
        }

        public IndiceContabileCliForMGSet(AlyCE.DomainModel.BaseEntity entity)
            : base(entity)
        {			
		}
	}
    #endregion

	#region Validation class

	public class IndiceContabileCliForMG_Validations
	{
	}	
	#endregion
}
