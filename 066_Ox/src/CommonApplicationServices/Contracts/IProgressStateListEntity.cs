/*
 * Wraps a get-only array of IProgressStateEntity; this is the result type of ProgressStateGetList.
 */
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProgressStateListEntity
    /// </summary>
    public interface IProgressStateListEntity : IEntity
    {
        IProgressStateEntity[] ProgressStateList { get; }
    }
}
