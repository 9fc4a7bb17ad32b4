using System;
using System.Runtime.InteropServices;

namespace QUAVEREL
{
    /// <summary>
    /// Dichiarazione pubblica dei membri dela classe <see cref="CInitParameters"/>.
    /// </summary>
    [Guid("CCA0E599-E929-4EA9-8C3E-04F7E3C2259E")]
    public partial interface ICinitParameters
    {
    }
}
