/*
 * Pairs retcod and message with a server information object, at dispatch ID 3, in one COM-visible
 * dual interface.
 */
using System.Runtime.InteropServices;
namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
	[Guid("D5481791-A2BD-4A53-B186-89447A7C455E")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IResponseServerInfo
	{
		[DispId(1)]
		int retcod { get; set; }

		[DispId(2)]
		string message { get; set; }

		[DispId(3)]
		IServerInfo info { get; set; }
	}
}
