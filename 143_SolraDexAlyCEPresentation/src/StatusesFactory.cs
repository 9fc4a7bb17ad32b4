/*
 * Maps each AvailableStatus to a new status object: Error to ErrorStatus and Load to LoadStatus.
 * Any other value throws a NotImplementedException that names the method and the kind.
 */
using System;

namespace SolraDex.AlyCE.Presentation
{
    public static class StatusesFactory
    {
        public static IStatus CreateWithDefaults(AvailableStatus statusKind)
        {
            switch (statusKind)
            {
                case AvailableStatus.Error:
                    return ErrorStatus.Create();
                case AvailableStatus.Load:
                    return LoadStatus.Create();
                default:
                    throw new NotImplementedException(
                        string.Format("{0} hasn't implemented the construction with a {1} yet", "StatusesFactory#CreateWithDefaults", statusKind));
            }
        }
    }
}
