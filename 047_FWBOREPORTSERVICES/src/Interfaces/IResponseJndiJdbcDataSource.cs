/*
 * Pairs retcod and message with a JNDI JDBC data source object in one COM-visible dual interface.
 */
using System.Runtime.InteropServices;
namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
	[Guid("0246F036-E95E-4E04-BEF5-7B1E9C58F79F")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IResponseJndiJdbcDataSource
	{
		[DispId(1)]
		int retcod { get; set; }

		[DispId(2)]
		string message { get; set; }

		[DispId(3)]
		IJndiJdbcDataSource jndiJdbcDataSource { get; set; }
	}
}
