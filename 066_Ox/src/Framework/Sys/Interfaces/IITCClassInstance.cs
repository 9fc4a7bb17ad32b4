// Written from the callers in this part (the original file is missing).
namespace Ox.Framework.Sys.Interfaces
{
    /// <summary>An instance that knows who may release it (see ReferenceInstanceClassType).</summary>
    public interface IITCClassInstance : IITCInstance
    {
        ReferenceInstanceClassType ReferenceType { get; }
        object Owner { get; }
    }
}
