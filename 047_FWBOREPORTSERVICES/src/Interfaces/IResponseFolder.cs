/*
 * Pairs retcod and message with a folder metadata object in one COM-visible dual interface.
 */
using System.Runtime.InteropServices;
namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
	[Guid("22FC48DD-467B-4086-A31E-37EB1E60A897")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IResponseFolder
	{
		[DispId(1)]
		int retcod { get; set; }

		[DispId(2)]
		string message { get; set; }

		[DispId(3)]
		IFolder folder { get; set; }
	}
}
