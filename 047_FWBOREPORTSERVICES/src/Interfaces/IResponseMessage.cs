/*
 * Holds only retcod and message, at dispatch IDs 1 and 2, the same IDs the object-carrying
 * response interfaces use.
 */
using System.Runtime.InteropServices;
namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
	[Guid("06302C0D-AC0E-4EF4-A9D3-EFEF8DF6AD9F")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IResponseMessage
	{
		[DispId(1)]
		int retcod { get; set; }

		[DispId(2)]
		string message { get; set; }
	}
}
