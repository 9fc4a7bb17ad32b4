/*
 * Plain settable record describing a controller by name, byte type code, base class, component and
 * manager name.
 */
namespace SolraDex.AlyCE.MetaData.MetaData.Services
{
	public class MetaController
	{
		public string ControllerName{ get; set;}
		public byte ControllerType { get; set;}
		public string BaseClassName { get; set;}
		public string ComponentName { get; set;}
		public string ManagerName { get; set;}
	}
}
