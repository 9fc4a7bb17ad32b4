/*
 * Internal contract whose implementer is initialized with the framework's global COM object.
 */
using FWBO_LibSrv;

namespace QUARINIA
{
    internal interface IClsServiceBus
    {
        void Initialize(CLSFW_Global val);
    }
}
