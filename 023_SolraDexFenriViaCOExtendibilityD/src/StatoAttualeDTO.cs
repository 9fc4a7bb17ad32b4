using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;

 namespace SolraDex.FenriVia.CO_Extendibility.DTO
{
     /// <summary>
     /// Empty Namespace keeps the contract name unqualified on the wire; clients must match
     /// "StatoAttualeDTO" exactly.
     /// </summary>
     [DataContract(Name = "StatoAttualeDTO", Namespace = "")]  
     public class StatoAttualeDTO : SolraDex.AlyCE.Services.Common.DTO.BaseDTO
     { 
         private StatoDTO statoCorrente;
         private StatoDTO[] statiDisponibili;

         /// <summary>
         /// The state the entity's flow is in.
         /// </summary>
         [DataMember]
         public StatoDTO StatoCorrente
         {
             get { return this.statoCorrente; }
             set { this.statoCorrente = value; }
         }

         /// <summary>
         /// The states reachable from the current one.
         /// </summary>
         [DataMember]
         public StatoDTO[] StatiDisponibili
         {
             get { return this.statiDisponibili; }
             set { this.statiDisponibili = value; }
         }
     }
}
