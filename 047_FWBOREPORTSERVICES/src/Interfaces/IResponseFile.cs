/*
 * Pairs retcod and message with a file metadata object in one COM-visible dual interface.
 */
using System.Runtime.InteropServices;
namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
	[Guid("F063BEBD-4E54-420A-A743-C49917973038")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IResponseFile
	{
		[DispId(1)]
		int retcod { get; set; }

		[DispId(2)]
		string message { get; set; }

		[DispId(3)]
		IFile file { get; set; }
	}
}
