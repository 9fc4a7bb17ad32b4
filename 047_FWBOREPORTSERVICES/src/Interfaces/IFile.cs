/*
 * Exposes file resource metadata to COM clients as a dual interface, usable by vtable binding or
 * through IDispatch.
 */
using System.Runtime.InteropServices;
namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
	[Guid("3215272A-EAA1-4F54-95BD-EE1CC88FCEC9")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface IFile
	{
		/// <summary>
		/// Late-bound callers depend on these dispatch IDs, so renumbering them breaks those
		/// callers.
		/// </summary>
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

		[DispId(8)]
		string type { get; set; }
	}
}
