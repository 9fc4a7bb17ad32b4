/*
 * Defines a collection typed to Raggruppamento1MG entities, marked for data-contract
 * serialization, whose constructors only forward to EntityCollection, plus an empty companion
 * validations class.
 */
using System.Collections.Generic;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    //QUESTA CLASSE RAPPRESENTA: Collezione di entità di tipo Raggruppamento1MG
    [System.Runtime.Serialization.DataContractAttribute()]
    public class Raggruppamento1MGSet : SolraDex.AlyCE.DomainModel.EntityCollection<Raggruppamento1MG>
    {
        public Raggruppamento1MGSet()
            : base()
        {
        }

        public Raggruppamento1MGSet(List<Raggruppamento1MG> list)
            :
            base(list)
        {
        }
        /// <summary>
        /// Accepts any BaseEntity and passes it unchanged to the base constructor, which alone
        /// decides how it is used.
        /// </summary>
        public Raggruppamento1MGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity)
            : base(entity)
        {
        }

    }  //class

    //Validations
    public class Raggruppamento1MG_Validations 
    {
        public Raggruppamento1MG_Validations()
        {
        }
    }
} 
