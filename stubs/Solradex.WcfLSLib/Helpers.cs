// Stand-in for Solradex.WcfLSLib (licence server library, not in the code base): the helpers 171 calls - one
// shared instance per type, logging handed on to log4net, and the messages of an exception chain.
using System;
using System.Text;
using log4net;

namespace Solradex.WcfLSLib
{
    public static class Singleton<T> where T : new()
    {
        private static readonly Lazy<T> instance = new Lazy<T>(() => new T());

        public static T Instance { get { return instance.Value; } }
    }

    public class Log4netAdapter
    {
        private readonly ILog _log = LogManager.GetLogger("Solradex.WcfLSLib");

        public void Info(string message)
        {
            _log.Info(message);
        }
    }

    public static class ExcHelper
    {
        /// <summary>The message of the exception followed by those of its inner exceptions, one a line.</summary>
        public static string FormatFullErrMessages(Exception ex)
        {
            var sb = new StringBuilder();
            for (var e = ex; e != null; e = e.InnerException)
            {
                if (sb.Length > 0) sb.AppendLine();
                sb.Append(e.Message);
            }
            return sb.ToString();
        }
    }
}
