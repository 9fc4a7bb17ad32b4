/*
 * StatLog.Instance is a single shared LogWriter whose file is stat_yyyyMMdd.log in a folder found
 * from a fixed log path. The date is fixed when the instance is created, so later days keep
 * writing to that file.
 */
using System;
using FWBO_RESOURCE;
using System.IO;

namespace Solradex.Alyante.Stats.Sender.Log
{
    public class StatLog : Singleton<LogWriter>
    {
    }

    public class LogWriter : BaseLogWriter
    {
        public LogWriter() : base(BaseLogFile())
        {
        }
        private static string BaseLogFile()
        {
            var folder = new CLSFW_FOLDER();
            folder.InitializeFromFixedPath(CLSFW_PUBLICENUM.EnumFixedPath.fwlogSingleFolder, string.Empty);
            var baseDirectory = folder.ServerAbsoluteShortPath;
            // Only the path string is kept; the folder object is disposed once it has been read.
            folder.Dispose();
            return Path.Combine(baseDirectory, "stat_" + DateTime.Now.ToString("yyyyMMdd") + ".log");
        }
    }
}
