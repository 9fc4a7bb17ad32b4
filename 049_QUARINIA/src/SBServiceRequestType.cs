/*
 * Six service-request kinds numbered implicitly from 0 to 5 in declaration order; inserting or
 * reordering members shifts every later value.
 */
using System;
using System.Runtime.InteropServices;

namespace QUARINIA
{
    [Guid("1286b489-f5ba-4afc-97e1-ef24c155b0e6")]
    public enum SBServiceRequestType
    {
        SBActionTypeExecMenu,
        SBActionTypeExecMenuWithParams,
        SBActionTypeExecMenuWithVars,
        SBActionTypeInstanceBO,
        SBActionTypeSendReturnMessage,
        SBActionTypeInstanceBONet
    }
}
