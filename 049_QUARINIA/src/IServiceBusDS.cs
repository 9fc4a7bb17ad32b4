/*
 * COM contract for data carrying a settable Token and a read-only ClasseDAL string.
 */
using System.Runtime.InteropServices;

namespace QUARINIA
{
    [ComVisible(true)]
    [Guid("4715adbc-9532-4a36-9167-f842e310ecca")]
    public interface IServiceBusDs
    {
        string Token { get; set; }

        string ClasseDAL { get; }
    }
}
