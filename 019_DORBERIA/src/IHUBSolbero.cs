using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    /// <summary>
    /// SOLBERO status of a company, stored as plain strings.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("b910af6e-b547-4d63-bc71-057b9dcb1116")]
    public interface IHUBSolbero
    {
        [DispId(1)]
        String DataAggiornatoSOLBERO { get; set; }

        [DispId(2)]
        String EsitoSOLBERO { get; set; }
    }
}
