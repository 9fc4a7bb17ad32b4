/*
 * Declares a data-contract serializable collection of DatoProgressivoMagazzinoPerLottoMG entities
 * whose constructors only pass their arguments to EntityCollection, plus an empty validations
 * class.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Dal.Helpers;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.CG_TabelleModulo;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.CO_Extendibility;




namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// The set declares no members beyond constructors, so its collection behavior comes from
    /// EntityCollection.
    /// </summary>
    [DataContract]
    public class DatoProgressivoMagazzinoPerLottoMGSet : EntityCollection<DatoProgressivoMagazzinoPerLottoMG>
    {

        public DatoProgressivoMagazzinoPerLottoMGSet() { }

        public DatoProgressivoMagazzinoPerLottoMGSet(List<DatoProgressivoMagazzinoPerLottoMG> list)
            : base(list)
        {
        }

        /// <summary>
        /// Starts the set from a single BaseEntity through the matching base constructor.
        /// </summary>
        public DatoProgressivoMagazzinoPerLottoMGSet(BaseEntity entity)
            : base(entity)
        {
        }
    }
}











namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Holds no validation rules yet; only a parameterless constructor is declared.
    /// </summary>
    public class DatoProgressivoMagazzinoPerLottoMG_Validations
    {
        public DatoProgressivoMagazzinoPerLottoMG_Validations() { }
    }
}
