/*
 * Forwards each message to the log4net logger named "Generator" at the level matching its
 * priority. A priority with no matching case is dropped, and nothing is written anywhere else.
 */
using log4net;

namespace SolraDex.AlyCE.ProjectGenerator.Output
{
    public class NullOutputManager : IOutputManager
    {
        public void Inform(string message, PriorityLevel priority)
        {
            switch (priority)
            {
                case PriorityLevel.Debug:
                    Log.Debug(message);
                    break;
                case PriorityLevel.Info:
                    Log.Info(message);
                    break;
                case PriorityLevel.Warning:
                    Log.Warn(message);
                    break;
                case PriorityLevel.Error:
                    Log.Error(message);
                    break;
            }
        }

        private static readonly ILog Log = LogManager.GetLogger("Generator");
    }
}
