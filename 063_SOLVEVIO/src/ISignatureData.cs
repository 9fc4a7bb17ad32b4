/*
 * Late-bound COM view of a single signature entry: a TextPatternRegion, two descriptions, an
 * optional flag, and strategy and type strings.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ISignatureData
    {
        // Properties
        TextPatternRegion textPatternRegion { get; set; }
        string longDescription { get; set; }
        bool optional { get; set; }
        string positioningStrategy { get; set; }
        string shortDescription { get; set; }
        string signatureType { get; set; }
    }
}
