using System.Collections.Generic;

namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// Keeps the error and loading statuses of a view.
    /// </summary>
    public interface IStatusManager
    {
        IEnumerable<AvailableStatus> AllowedStatuses { get; }

        void StartError();

        void StartError(string message);

        void StartErrorWithException(string message);

        void StopError();

        void StartLoading();

        void StartLoading(string message);

        void StopLoading();

        bool IsStarted(AvailableStatus status);

        string GetDescription(AvailableStatus status);

        string SetDescription(AvailableStatus status, string description);
    }
}
