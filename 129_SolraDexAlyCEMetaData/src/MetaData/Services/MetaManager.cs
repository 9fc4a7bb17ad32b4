/*
 * Plain settable record describing a manager by name, byte type code, base class and DTO name.
 */
using SolraDex.AlyCE.Protocol.Attributes;

namespace SolraDex.AlyCE.MetaData.MetaData.Services
{
	public class MetaManager
	{
		public string ManagerName{ get; set;}
		public byte ManagerType { get; set;}
		public string BaseClassName { get; set;}
		public string DTOName { get; set;}
	}
}
