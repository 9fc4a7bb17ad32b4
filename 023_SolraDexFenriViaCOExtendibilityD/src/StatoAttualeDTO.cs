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
     }
}
