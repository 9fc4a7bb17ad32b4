using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    /// <summary>
    /// Text pattern that places a signature (missing class, written from ITextPatternRegion).
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class TextPatternRegion : ITextPatternRegion
    {
        public string pattern { get; set; }
    }
}
