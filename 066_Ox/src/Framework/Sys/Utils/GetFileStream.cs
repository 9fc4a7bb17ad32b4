// Written from the callers in this part (the original file is missing).
using System;
using System.IO;

namespace Ox.Framework.Sys.Utils
{
    /// <summary>A stream opened on a file, or the error met while opening it.</summary>
    public sealed class GetFileStream : IDisposable
    {
        private Stream fileStream;
        private readonly Exception error;

        public GetFileStream(Stream fileStream)
        {
            if (fileStream == null)
                throw new PRISATROArgNullException("fileStream");
            this.fileStream = fileStream;
        }

        public GetFileStream(Exception error)
        {
            if (error == null)
                throw new PRISATROArgNullException("error");
            this.error = error;
        }

        /// <summary>Opens the file, keeping the error instead of throwing it.</summary>
        public static GetFileStream Open(string fileName, FileMode mode, FileAccess access)
        {
            try
            {
                return new GetFileStream(new FileStream(fileName, mode, access));
            }
            catch (Exception ex)
            {
                return new GetFileStream(ex);
            }
        }

        public Stream FileStream { get { return fileStream; } }

        public Exception Error { get { return error; } }

        /// <summary>The kind of the error met while opening the file.</summary>
        public ErrorFileMode ErrorType
        {
            get
            {
                if (error == null) return ErrorFileMode.None;
                if (error is ArgumentNullException) return ErrorFileMode.PathFileNull;
                if (error is ArgumentOutOfRangeException) return ErrorFileMode.FileModeError;
                if (error is ArgumentException) return ErrorFileMode.PathFileEmpty;
                if (error is NotSupportedException) return ErrorFileMode.PathFileNotSupported;
                if (error is FileNotFoundException) return ErrorFileMode.FileNotFound;
                if (error is DirectoryNotFoundException) return ErrorFileMode.DirectoryNotFound;
                if (error is UnauthorizedAccessException) return ErrorFileMode.UnauthorizedAccess;
                if (error is System.Security.SecurityException) return ErrorFileMode.SecurityError;
                if (error is PathTooLongException) return ErrorFileMode.PathTooLong;
                if (error is IOException) return ErrorFileMode.IOError;
                return ErrorFileMode.Unknow;
            }
        }

        public bool IsError { get { return error != null; } }

        /// <summary>Drops the reference; the stream belongs to whoever took it from FileStream.</summary>
        public void Dispose()
        {
            fileStream = null;
        }
    }

    [Serializable]
    public class StringFormatException : PRISATROFormatException
    {
        public StringFormatException()
        {
        }

        public StringFormatException(string message)
            : base(message)
        {
        }

        public StringFormatException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected StringFormatException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
        }
    }
}
