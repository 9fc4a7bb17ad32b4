/*
 * Exposes a JDBC data source's metadata and connection settings to COM clients as a dual
 * interface.
 */
using System.Runtime.InteropServices;
namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
	[Guid("21A44E72-7983-4E89-AC26-0E56DB04469A")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IJdbcDataSource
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
		/// Dispatch IDs 8 to 10 hold the connection settings, after the same seven metadata IDs
		/// used by the file and folder interfaces.
		/// </summary>
		[DispId(8)]
		string connectionUrl { get; set; }

		[DispId(9)]
		string driverClass { get; set; }

		[DispId(10)]
		string username { get; set; }
	}
}
