/*
 * Exposes server licence and build details to COM clients as a dual interface, with every value,
 * including version and expiration, typed as a string.
 */
using System.Runtime.InteropServices;
namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
	[Guid("0D904637-9D8B-4C21-A918-A96FE0F2B37B")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IServerInfo
	{
		[DispId(1)]
		string licenseType { get; set; }

		[DispId(2)]
		string features { get; set; }

		[DispId(3)]
		string editionName { get; set; }

		[DispId(4)]
		string edition { get; set; }

		[DispId(5)]
		string version { get; set; }

		[DispId(6)]
		string build { get; set; }

		[DispId(7)]
		string expiration { get; set; }
	}
}
