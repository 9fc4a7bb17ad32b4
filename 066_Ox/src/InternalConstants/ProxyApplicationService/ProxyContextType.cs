/*
 * Serializable choice of service context: production, sandbox, an explicit URL, or test.
 */
using System;

namespace Ox.InternalConstants.ProxyApplicationService
{
    [Serializable]
    public enum ProxyContextType
    {
        Prod = 0,
        SandBox = 1,
        Url = 2,
        Test = 3,
    }
}
