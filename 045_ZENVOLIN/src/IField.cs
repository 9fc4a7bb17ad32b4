/*
 * COM dual interface for one exported column; Export reads its type, title, width and formats to
 * build header rows, column widths and typed cells, using FooterFormat on the footer row.
 */
using System.Runtime.InteropServices;

namespace ZENVOLIN
{
    [ComVisible(true)]
    [Guid("1b65e25a-210c-4f29-ae14-4044d6e32ac4")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IField
    {
       [DispId(1)]CellType Type { get; set; }
       [DispId(2)]string Title { get; set; }
       [DispId(3)]int Width { get; set; }
       [DispId(4)]string Format { get; set; }
       [DispId(5)]Align HeaderAlign { get; set; }
       [DispId(6)]string FooterFormat { get; set; }
    }
}
