// The typed collections of the CG_TabelleModulo entities and their validation metadata classes,
// in the generated pattern of the other domain modules.
namespace SolraDex.Alyante.CG_TabelleModulo
{
    using System.Collections.Generic;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.DomainModel;

    [DataContract]
    public class ContoPdcCGSet : EntityCollection<ContoPdcCG>
    {
        public ContoPdcCGSet() : base() { }
        public ContoPdcCGSet(List<ContoPdcCG> list) : base(list) { }
        public ContoPdcCGSet(BaseEntity entity) : base(entity) { }
    }

    [DataContract]
    public class GruppoPdcCGSet : EntityCollection<GruppoPdcCG>
    {
        public GruppoPdcCGSet() : base() { }
        public GruppoPdcCGSet(List<GruppoPdcCG> list) : base(list) { }
        public GruppoPdcCGSet(BaseEntity entity) : base(entity) { }
    }

    [DataContract]
    public class PropostaContiPdcCGSet : EntityCollection<PropostaContiPdcCG>
    {
        public PropostaContiPdcCGSet() : base() { }
        public PropostaContiPdcCGSet(List<PropostaContiPdcCG> list) : base(list) { }
        public PropostaContiPdcCGSet(BaseEntity entity) : base(entity) { }
    }

    [DataContract]
    public class DescrizioneLinguaCGSet : EntityCollection<DescrizioneLinguaCG>
    {
        public DescrizioneLinguaCGSet() : base() { }
        public DescrizioneLinguaCGSet(List<DescrizioneLinguaCG> list) : base(list) { }
        public DescrizioneLinguaCGSet(BaseEntity entity) : base(entity) { }
    }

    /// <summary>
    /// Holds no rules beyond the attributes of the entity's properties.
    /// </summary>
    public class ContoPdcCG_Validations
    {
    }

    /// <summary>
    /// Holds no rules beyond the attributes of the entity's properties.
    /// </summary>
    public class GruppoPdcCG_Validations
    {
    }

    /// <summary>
    /// Holds no rules beyond the attributes of the entity's properties.
    /// </summary>
    public class PropostaContiPdcCG_Validations
    {
    }

    /// <summary>
    /// Holds no rules beyond the attributes of the entity's properties.
    /// </summary>
    public class DescrizioneLinguaCG_Validations
    {
    }
}
