using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;


namespace SolraDex.FenriVia.CO_Extendibility.DTO
{
     /// <summary>
     /// Adds no members; only BaseDTO data is exchanged, under the wire name "StatoDTO".
     /// </summary>
     [DataContract(Name = "StatoDTO", Namespace = "")]  
     public class StatoDTO : SolraDex.AlyCE.Services.Common.DTO.BaseDTO
     { 
     }
}
