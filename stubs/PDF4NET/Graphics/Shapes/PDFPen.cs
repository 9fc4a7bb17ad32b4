// Stand-in for O2S PDF4NET (commercial, not served): the pen type of the text-box outline; 168 passes none.
namespace O2S.Components.PDF4NET.Graphics.Shapes
{
    public class PDFPen
    {
    }
}
