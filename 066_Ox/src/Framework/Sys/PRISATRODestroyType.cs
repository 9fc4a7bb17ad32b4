/*
 * Release modes: none 0, GC 1, Dispose -1.
 */
namespace Ox.Framework.Sys
{
    //ENUM Ox.Framework.Sys.PRISATRODestroyType;
    public enum PRISATRODestroyType : int
    {
        dt_None = 0,
        dt_GC = 1,
        dt_Dispose = -1,
    }
}
