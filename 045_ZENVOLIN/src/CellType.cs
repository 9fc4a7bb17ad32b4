/*
 * COM-visible kinds of cell content; Export picks each cell's data type and style from these.
 */
using System.Runtime.InteropServices;

namespace ZENVOLIN
{
    [ComVisible(true)]
    [Guid("e8b61647-9b64-49ba-b41c-d74464da4fc7")]
    public enum CellType
    {
        Boolean = 0,
        Number = 1,
        SharedString = 3,
        String = 4,
        Date = 6,
        Time = 7
    }
}
