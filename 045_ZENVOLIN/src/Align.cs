/*
 * COM-visible alignment choices that IField uses for a field's header.
 */
using System.Runtime.InteropServices;

namespace ZENVOLIN
{
    [ComVisible(true)]
    [Guid("9f5bbf82-9061-417c-b74a-76abd6d70eee")]
    public enum Align
    {
        Default,
        Left,
        Center,
        Right
    }
}
