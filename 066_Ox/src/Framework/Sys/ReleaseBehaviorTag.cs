/*
 * Combinable release flags; All is 3, DisposeTag and DisposeTagReplace together.
 */
namespace Ox.Framework.Sys
{
    using System;

    //ENUM = ReleaseBehaviorTag;
    [Flags()]
    public enum ReleaseBehaviorTag : int
    {
        None = 0,
        DisposeTag = 0x00000001,
        DisposeTagReplace = 0x00000002,
        All = DisposeTag | DisposeTagReplace
    }
}
