// Written from the callers in this part (the original file is missing).
namespace Ox.Framework.Sys.Interfaces
{
    /// <summary>An object that holds and raises events for an owner.</summary>
    public interface IITCEventHandler
    {
    }
}
