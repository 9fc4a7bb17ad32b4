/*
 * Creates progress state id, state and list entities. Unlike the other factories here, it does not
 * extend IOxEntityFactory.
 */
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IProgressStateFactory
    {
        IProgressStateIdEntity NewProgressStateIdEntity();
        IProgressStateEntity NewProgressStateEntity();
        IProgressStateListEntity NewProgressStateListEntity();
    }
}
