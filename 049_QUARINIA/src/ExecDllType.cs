/*
 * Names three launch modes; the first two match the like-named _CLSFW_Global methods.
 */
using FWBO_LibSrv;
using System;
using System.Data.SqlClient;
using System.Runtime.InteropServices;


namespace QUARINIA
{
    [Guid("955881F2-2C61-462F-A0AE-7A6E8364D5D4")]
    public enum ExecDllType
    {
        ExecDllByIdVoceTS,
        ExecDllByIdVoceTSWithParam,
        ExecDll
    };
}
