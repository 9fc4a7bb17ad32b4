using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;


namespace SolraDex.FenriVia.CO_Extendibility.DTO
{
     /// <summary>
     /// One state of a workflow, exchanged under the wire name "StatoDTO".
     /// </summary>
     [DataContract(Name = "StatoDTO", Namespace = "")]  
     public class StatoDTO : SolraDex.AlyCE.Services.Common.DTO.BaseDTO
     { 
         private short idStato;
         private byte indTipoStato;
         private int seq;

         /// <summary>
         /// The code of the state (CO4C_IDSTATO).
         /// </summary>
         [DataMember]
         public short IdStato
         {
             get { return this.idStato; }
             set { this.idStato = value; }
         }

         /// <summary>
         /// 0 standard, 1 decision, 2 authorised, 3 not authorised.
         /// </summary>
         [DataMember]
         public byte IndTipoStato
         {
             get { return this.indTipoStato; }
             set { this.indTipoStato = value; }
         }

         /// <summary>
         /// The position of the state in its flow.
         /// </summary>
         [DataMember]
         public int Seq
         {
             get { return this.seq; }
             set { this.seq = value; }
         }
     }
}
