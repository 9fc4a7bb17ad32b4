// Written from the callers in this part (the original file is missing).
namespace Ox.Sys
{
    /// <summary>Which instances of a service a registration accepts.</summary>
    public enum OxRegistrationServiceType
    {
        AllServiceType = 0,
        LocalService = 1,
        RemoteService = 2,
    }
}
