// Stand-in for the VB6 COM server FWUO_UPDATECHECK (ProgId FWUO_UPDATECHECK.CLSFW_UPDATECHECK), which the
// Jalvotro services ask at start whether the ERP is being updated. The ERP's update process is not part of
// this tree, so no update is ever in progress here.
using System.Runtime.InteropServices;

namespace FWUO_UPDATECHECK
{
    [ProgId("FWUO_UPDATECHECK.CLSFW_UPDATECHECK")]
    public class CLSFW_UPDATECHECK
    {
        public bool isUpdating()
        {
            return false;
        }
    }
}
