/*
 * Manages the file appenders attached to the log4net root logger: clearing their files, handing
 * out their paths, reopening them and setting the root level. GetLogFilesPath closes each file it
 * yields, so callers are expected to call Reactivate afterwards to resume logging to those files.
 * Only appenders on the root logger are touched, and every method casts the default repository to
 * Hierarchy.
 */
using System;
using System.Collections.Generic;
using log4net;
using log4net.Appender;
using log4net.Core;
using log4net.Repository.Hierarchy;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Output;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    internal static class LogManager
    {
        public static void ClearLogFile()
        {
            var hierarchy = (Hierarchy) log4net.LogManager.GetRepository();
            foreach (IAppender appender in hierarchy.Root.Appenders)
            {
                var fileAppender = appender as FileAppender;

                if (fileAppender != null)
                {
                    if (FileUtils.FileExists(fileAppender.File))
                    {
                        // Any failure while closing, deleting or reopening is swallowed, so a file
                        // that cannot be removed is left as it is and the loop moves on to the
                        // next appender.
                        try
                        {
                            fileAppender.LockingModel.CloseFile();
                            FileUtils.Delete(fileAppender.File);

                            // Recreates file at the start of the process.
                            fileAppender.ActivateOptions();
                        }
                        catch (Exception)
                        {
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Lazy iterator: a file is closed only when the caller enumerates up to it, and appenders
        /// whose file does not exist are neither closed nor returned.
        /// </summary>
        public static IEnumerable<string> GetLogFilesPath()
        {
            var hierarchy = (Hierarchy) log4net.LogManager.GetRepository();

            foreach (IAppender appender in hierarchy.Root.Appenders)
            {
                var fileAppender = appender as FileAppender;

                if (fileAppender != null)
                {
                    if (FileUtils.FileExists(fileAppender.File))
                    {
                        fileAppender.LockingModel.CloseFile();
                        yield return fileAppender.File;
                    }
                }
            }
        }

        public static void Reactivate()
        {
            var hierarchy = (Hierarchy) log4net.LogManager.GetRepository();
            foreach (IAppender appender in hierarchy.Root.Appenders)
            {
                var fileAppender = appender as FileAppender;

                if (fileAppender != null)
                {
                    // Recreates file at the start of the process.
                    fileAppender.ActivateOptions();
                }
            }
        }

        /// <summary>
        /// Maps the application's priority levels onto log4net levels, Warning becoming Level.Warn;
        /// any other value throws ArgumentOutOfRangeException.
        /// </summary>
        public static void SetLogLevel(PriorityLevel level)
        {
            var hierarchy = (Hierarchy) log4net.LogManager.GetRepository();

            switch (level)
            {
                case PriorityLevel.Debug:
                    hierarchy.Root.Level = Level.Debug;
                    break;
                case PriorityLevel.Info:
                    hierarchy.Root.Level = Level.Info;
                    break;
                case PriorityLevel.Warning:
                    hierarchy.Root.Level = Level.Warn;
                    break;
                case PriorityLevel.Error:
                    hierarchy.Root.Level = Level.Error;
                    break;
                default:
                    throw new ArgumentOutOfRangeException("level");
            }
        }
    }
}
