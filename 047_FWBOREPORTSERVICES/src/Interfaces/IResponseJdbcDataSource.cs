/*
 * Pairs retcod and message with a JDBC data source object in one COM-visible dual interface.
 */
using System.Runtime.InteropServices;
namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
	[Guid("D647C174-279E-47CA-9B37-42ADC0283C3D")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IResponseJdbcDataSource
	{
		[DispId(1)]
		int retcod { get; set; }

		[DispId(2)]
		string message { get; set; }

		[DispId(3)]
		IJdbcDataSource jdbcDataSource { get; set; }
	}
}
