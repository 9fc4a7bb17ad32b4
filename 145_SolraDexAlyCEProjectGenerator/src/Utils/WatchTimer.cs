using System;
using System.Diagnostics;
using SolraDex.AlyCE.ProjectGenerator.Output;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    /// <summary>
    /// Reports a step's start when created and, when disposed, its end with the elapsed time
    /// ({0} in the end message).
    /// </summary>
    internal sealed class WatchTimer : IDisposable
    {
        private readonly IOutputManager _outputManager;
        private readonly string _endMessage;
        private readonly PriorityLevel _endPriority;
        private readonly Stopwatch _stopwatch;

        public WatchTimer(IOutputManager outputManager, string startMessage, string endMessage = "Completed in {0}...",
            PriorityLevel startPriority = PriorityLevel.Info, PriorityLevel endPriority = PriorityLevel.Info)
        {
            _outputManager = outputManager ?? new NullOutputManager();
            _endMessage = endMessage;
            _endPriority = endPriority;
            _outputManager.Inform(startMessage, startPriority);
            _stopwatch = Stopwatch.StartNew();
        }

        public TimeSpan Elapsed
        {
            get { return _stopwatch.Elapsed; }
        }

        public void Dispose()
        {
            _stopwatch.Stop();
            _outputManager.Inform(string.Format(_endMessage, _stopwatch.Elapsed), _endPriority);
        }
    }
}
