// Written from the callers in this part (the original file is missing).
namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>The HTTP status codes used as result codes.</summary>
    public static class OxStatus
    {
        public const int Http500_InternalServerError = 500;
    }
}
