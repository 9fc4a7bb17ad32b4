/*
 * Appends timestamped lines to one file and echoes them to the console, but only when the DMOn app
 * setting parses as true. Writes and deletes share one lock, and any failure while writing is
 * swallowed so logging never throws to the caller. Exceptions are logged with the whole
 * inner-exception chain, outermost first.
 */
using System;
using System.IO;
using System.Text;

namespace Solradex.Alyante.Stats.Sender.Log
{
    public class BaseLogWriter
    {
        private readonly object thisLock = new object();
        private string _fileName = string.Empty;
        public bool IsDebugModeOn { get; set; }

        public BaseLogWriter(string fileName)
        {
            // Makes sure the parent folder exists before any write, so File.AppendText does not
            // fail on a missing directory.
            if (!Directory.Exists(Path.GetDirectoryName(fileName)))
                Directory.CreateDirectory(Path.GetDirectoryName(fileName));
            _fileName = fileName;
            IsDebugModeOn = ConfigReader.ReadBoolPar("DMOn");
            if (IsDebugModeOn == true)
            {
                var dir = Path.GetDirectoryName(Path.Combine(fileName));
                if (!System.IO.Directory.Exists(dir))
                {
                    Directory.CreateDirectory(dir);
                }
            }
        }

        public string FileName
        {
            get
            {
                return _fileName;
            }
        }

        /// <summary>
        /// Size in thousands of bytes, not 1024: a 2500-byte file gives 2.5; a missing file gives
        /// 0.
        /// </summary>
        public decimal Lenght()
        {
            var file = new FileInfo(FileName);
            return file.Exists ? ((decimal)file.Length / 1000) : decimal.Zero;
        }

        private string TimeStamp()
        {
            // In a custom format "/" and ":" are the culture's date and time separators, so the
            // separators can differ from the literal characters.
            return DateTime.Now.ToString("yyyy/MM/dd/HH:mm:ss");
        }

        public void Write(string context, Exception ex)
        {
            // Returns early so the exception chain is not formatted when nothing would be written.
            if (!IsDebugModeOn) return;
            Write(string.Format("{0} - ERRORE: {1}", context, FormatLifoFullErrMessages(ex)));
        }

        /// <summary>
        /// A call with only a message binds to the single-string overload, so braces in plain
        /// messages are not passed through string.Format.
        /// </summary>
        public void Write(string message, params object[] args)
        {
            Write(string.Format(message, args));
        }

        public void Write(string message)
        {
            if (!IsDebugModeOn) return;
            // Any exception from opening or writing the file is caught and dropped.
            try
            {
                // The lock keeps concurrent writers from colliding on the file and keeps CleanAll
                // from deleting it mid-write.
                lock (thisLock)
                {
                    using (var sw = File.AppendText(FileName))
                    {
                        sw.WriteLine(TimeStamp() + " " + message);
                        Console.WriteLine(TimeStamp() + " " + message);
                    }
                }
            }
            catch (Exception)
            { }

        }

        /// <summary>
        /// Deletes the file even when debug mode is off.
        /// </summary>
        public void CleanAll()
        {
            lock (thisLock)
            {
                if (File.Exists(FileName)) File.Delete(FileName);
            }
        }

        /// <summary>
        /// Recurses down InnerException: for A wrapping B wrapping C the result is A's block, a
        /// newline, B's block, a newline, C's block.
        /// </summary>
        private static string FormatLifoFullErrMessages(Exception e)
        {
            if (e == null)
                return string.Empty;
            var eBuilder = new StringBuilder();
            if (e.InnerException != null)
            {
                eBuilder.Append(FormatFullErrMessage(e));
                eBuilder.Append(Environment.NewLine);
                eBuilder.Append(FormatLifoFullErrMessages(e.InnerException));
                return eBuilder.ToString();
            }
            return FormatFullErrMessage(e);
        }

        private static string FormatFullErrMessage(Exception e)
        {
            if (e == null)
                return string.Empty;
            var eBuilder = new StringBuilder();
            // Each block is a message line followed by a source line with a trailing space.
            eBuilder.Append(string.Format("Messaggio..: {0}", e.Message));
            eBuilder.Append(Environment.NewLine);
            eBuilder.Append(string.Format("Origine....: {0} ", e.Source));
            return eBuilder.ToString();
        }
    }
}
