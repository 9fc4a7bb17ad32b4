/*
 * Defines a collection typed to Raggruppamento2MG entities, marked for data-contract
 * serialization, whose constructors only forward to EntityCollection, plus an empty companion
 * validations class.
 */
using System.Collections.Generic;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    //QUESTA CLASSE RAPPRESENTA: Collezione di entità di tipo Raggruppamento2MG
    [System.Runtime.Serialization.DataContractAttribute()]
    public class Raggruppamento2MGSet : SolraDex.AlyCE.DomainModel.EntityCollection<Raggruppamento2MG>
    {
        public Raggruppamento2MGSet()
            : base()
        {
        }

        /// <summary>
        /// The list is handed to the base constructor as is, with no null check here.
        /// </summary>
        public Raggruppamento2MGSet(List<Raggruppamento2MG> list)
            :
            base(list)
        {
        }
        public Raggruppamento2MGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity)
            : base(entity)
        {
        }

    }  //class

    //Validations
    public class Raggruppamento2MG_Validations 
    {
        public Raggruppamento2MG_Validations()
        {
        }
    }
} 
