/*
 * Exposes one read-only value, typed as object, that an operation produced.
 */
namespace Ox.Framework.Sys.Interfaces
{
    public interface IITCReturnValue
    {
        object ReturnValue { get; }
    }
}
