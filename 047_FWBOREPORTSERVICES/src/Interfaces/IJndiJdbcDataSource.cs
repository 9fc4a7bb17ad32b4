/*
 * Exposes a JNDI JDBC data source to COM clients as a dual interface, reusing the seven common
 * metadata dispatch IDs.
 */
using System.Runtime.InteropServices;
namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
	[Guid("A3D19974-5AE5-415A-8462-0B84B25B98B0")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IJndiJdbcDataSource
	{
		[DispId(1)]
		int version { get; set; }

		[DispId(2)]
		int permissionMask { get; set; }

		[DispId(3)]
		string creationDate { get; set; }

		[DispId(4)]
		string updateDate { get; set; }

		[DispId(5)]
		string label { get; set; }

		[DispId(6)]
		string description { get; set; }

		[DispId(7)]
		string uri { get; set; }

		/// <summary>
		/// This is the only member beyond the shared metadata, at dispatch ID 8.
		/// </summary>
		[DispId(8)]
		string jndiName { get; set; }
	}
}
