/*
 * Plain settable record naming a DTO, its byte type code and its entity.
 */
namespace SolraDex.AlyCE.MetaData.MetaData.Services
{
	public class MetaDTO
	{
		public string DTOName { get; set; }
		public byte DTOType { get; set; }
		public string EntityName { get; set; }
	}
}
