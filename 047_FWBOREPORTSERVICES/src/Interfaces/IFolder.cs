/*
 * Exposes folder metadata to COM clients as a dual interface; its seven properties match the file
 * interface's first seven dispatch IDs, and it has no type.
 */
using System.Runtime.InteropServices;
namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
	[Guid("B2CF8B2D-83FE-42C1-8B6A-1B0094CC6B6F")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IFolder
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
	}
}
