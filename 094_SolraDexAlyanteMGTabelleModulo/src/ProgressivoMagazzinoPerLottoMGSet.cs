/*
 * Defines a collection typed to ProgressivoMagazzinoPerLottoMG entities, marked for data-contract
 * serialization, whose three constructors add no logic and forward to EntityCollection, plus an
 * empty companion validations class holding no rules.
 */
using System.Collections.Generic;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    //QUESTA CLASSE RAPPRESENTA: Collezione di entità di tipo ProgressivoMagazzinoPerLottoMG
    [System.Runtime.Serialization.DataContractAttribute()]
    public class ProgressivoMagazzinoPerLottoMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<ProgressivoMagazzinoPerLottoMG>
    {
        public ProgressivoMagazzinoPerLottoMGSet()
            : base()
        {
        }

        /// <summary>
        /// The list goes straight to the base constructor with no null check at this level.
        /// </summary>
        public ProgressivoMagazzinoPerLottoMGSet(List<ProgressivoMagazzinoPerLottoMG> list)
            :
            base(list)
        {
        }
        /// <summary>
        /// Takes any BaseEntity, not only this set's element type, and forwards it unchanged.
        /// </summary>
        public ProgressivoMagazzinoPerLottoMGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity)
            : base(entity)
        {
        }

    }  //class

    //Validations
    public class ProgressivoMagazzinoPerLottoMG_Validations 
    {
        public ProgressivoMagazzinoPerLottoMG_Validations()
        {
        }
    }
} 
