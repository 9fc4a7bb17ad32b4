/*
 * Late-bound COM interface that carries a single read-write pattern string.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ITextPatternRegion
    {
        string pattern { get; set; }
    }
}
