/*
 * Flag enum of edges whose values are distinct bits, so combinations such as Top | Left (0x03)
 * stay decodable.
 */
using System;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
    [Flags]
    public enum Anchor
    {
        None = 0,
        Top = 0x01,
        Left = 0x02,
        Bottom = 0x04,
        Right = 0x08,
    }
}
