/*
 * One extraction of movements: an id string plus Records, an untyped IEnumerable whose element
 * type this interface does not fix.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("d0a02bd8-68c1-4e05-81c1-948e867a8307")]
    public interface IHUBEstrazione
    {
        [DispId(1)]
        IEnumerable Records { get; set; }

        [DispId(2)]
        String IdEstrazione { get; set; }
    }
}
