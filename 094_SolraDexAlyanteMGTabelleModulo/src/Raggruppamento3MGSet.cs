/*
 * Defines a collection typed to Raggruppamento3MG entities, marked for data-contract
 * serialization, whose three constructors only forward to EntityCollection; unlike its siblings,
 * no validations class sits beside it.
 */
using System.Collections.Generic;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    //QUESTA CLASSE RAPPRESENTA: Collezione di entità di tipo Raggruppamento3MG
    [System.Runtime.Serialization.DataContractAttribute()]
    public class Raggruppamento3MGSet : SolraDex.AlyCE.DomainModel.EntityCollection<Raggruppamento3MG>
    {
        public Raggruppamento3MGSet()
            : base()
        {
        }

        public Raggruppamento3MGSet(List<Raggruppamento3MG> list)
            :
            base(list)
        {
        }
        /// <summary>
        /// Any BaseEntity is forwarded unchanged to the base constructor.
        /// </summary>
        public Raggruppamento3MGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity)
            : base(entity)
        {
        }

    }  //class
} 
