/*
 * Combinable bits 1, 2 and 4; All is 0xFF, which also sets five unnamed bits.
 */
namespace Ox.Framework.Sys.AttributeManager
{
    using System;

    //ENUMFLAGS=ContraintesTargets;
    [Flags()]
    public enum ContraintesTargets : int
    {
		Inherited = 0x00000001,
        AllowMultiple = 0x00000002,
        ValidOn = 0x00000004,
        All=0x000000FF
    }
}
