// Written from the callers in this part (the original file is missing).
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.Helper
{
    /// <summary>The kinds of image header (texts given by SRServicesProviderEmumImage).</summary>
    [EnumProviderDescription(typeof(SRServicesProviderEmumImage))]
    public enum EnumImageHeader
    {
        Undefined = 0,
        NotSupported = 1,
        Bmp = 2,
        Gif = 3,
        Jpeg = 4,
        Png = 5,
        unknown = 6,
    }
}
