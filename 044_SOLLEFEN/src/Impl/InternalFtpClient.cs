using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;

namespace SOLLEFEN.Impl
{
    /// <summary>
    /// The FTP operations of <see cref="FtpClient"/>, one FtpWebRequest each (passive, binary).
    /// </summary>
    internal sealed class InternalFtpClient
    {
        private static readonly Regex UnixEntry = new Regex(
            @"^(?<type>[\-dlbcps])\S{9}\S*\s+\d+\s+\S+\s+\S+\s+\d+\s+\w{3}\s+\d{1,2}\s+(\d{1,2}:\d{2}|\d{4})\s(?<name>.+)$");
        private static readonly Regex DosEntry = new Regex(
            @"^\d{2}-\d{2}-\d{2,4}\s+\d{1,2}:\d{2}(AM|PM)?\s+(?<size><DIR>|\d+)\s+(?<name>.+)$", RegexOptions.IgnoreCase);

        private readonly NetworkCredential _credential;
        private readonly int _timeout;

        /// <param name="credential">The login.</param>
        /// <param name="requestTimeout">Seconds that one request may last.</param>
        public InternalFtpClient(NetworkCredential credential, int requestTimeout)
        {
            _credential = credential;
            _timeout = requestTimeout > 0 ? requestTimeout * 1000 : System.Threading.Timeout.Infinite;
        }

        internal static Uri AsDirectory(Uri uri)
        {
            return uri.AbsoluteUri.EndsWith("/") ? uri : new Uri(uri.AbsoluteUri + "/");
        }

        private FtpWebRequest CreateRequest(Uri uri, String method)
        {
            var request = (FtpWebRequest)WebRequest.Create(uri);
            request.Method = method;
            request.Credentials = _credential;
            request.Timeout = _timeout;
            request.ReadWriteTimeout = _timeout;
            request.UseBinary = true;
            request.UsePassive = true;
            request.KeepAlive = false;
            return request;
        }

        private void Execute(Uri uri, String method)
        {
            using (CreateRequest(uri, method).GetResponse()) { }
        }

        /// <summary>
        /// True when the listing of the parent directory holds the directory (the root always
        /// exists). A listing of the path itself can't tell: servers list a missing directory as
        /// an empty one.
        /// </summary>
        public bool DirectoryExists(Uri uri)
        {
            var path = uri.AbsolutePath.TrimEnd('/');
            if (path.Length == 0)
                return true;
            var name = Uri.UnescapeDataString(path.Substring(path.LastIndexOf('/') + 1));
            var parent = new Uri(uri, path.Substring(0, path.LastIndexOf('/') + 1));
            try
            {
                return List(parent).Any(e => e.Value == FtpEntryType.Directory && e.Key == name);
            }
            catch (WebException ex) when (IsUnavailable(ex))
            {
                return false;
            }
        }

        /// <summary>
        /// True when the server gives a size for the path, which it does for files only.
        /// </summary>
        public bool FileExists(Uri uri)
        {
            try
            {
                Execute(uri, WebRequestMethods.Ftp.GetFileSize);
                return true;
            }
            catch (WebException ex) when (IsUnavailable(ex))
            {
                return false;
            }
        }

        private static bool IsUnavailable(WebException ex)
        {
            var response = ex.Response as FtpWebResponse;
            return response != null && response.StatusCode == FtpStatusCode.ActionNotTakenFileUnavailable;
        }

        public void CreateDirectory(Uri uri)
        {
            Execute(uri, WebRequestMethods.Ftp.MakeDirectory);
        }

        public FtpDirectoryInfo GetDirectoryInfo(Uri uri)
        {
            return new FtpDirectoryInfo(uri);
        }

        public void DeleteFile(Uri uri)
        {
            Execute(uri, WebRequestMethods.Ftp.DeleteFile);
        }

        public void DeleteFile(FtpFileInfo file)
        {
            DeleteFile(file.Uri);
        }

        public void DeleteDirectory(FtpDirectoryInfo directory)
        {
            Execute(new Uri(directory.Uri.AbsoluteUri.TrimEnd('/')), WebRequestMethods.Ftp.RemoveDirectory);
        }

        /// <summary>
        /// The entries of the directory that are not directories (files and links).
        /// </summary>
        public IEnumerable<FtpFileInfo> GetFiles(Uri uri)
        {
            var directory = AsDirectory(uri);
            return List(directory)
                .Where(e => e.Value != FtpEntryType.Directory)
                .Select(e => new FtpFileInfo(new Uri(directory, Uri.EscapeDataString(e.Key)), e.Key, e.Value))
                .ToList();
        }

        /// <summary>
        /// The sub directories of the directory.
        /// </summary>
        public IEnumerable<FtpDirectoryInfo> GetDirectories(Uri uri)
        {
            var directory = AsDirectory(uri);
            return List(directory)
                .Where(e => e.Value == FtpEntryType.Directory && e.Key != "." && e.Key != "..")
                .Select(e => new FtpDirectoryInfo(new Uri(directory, Uri.EscapeDataString(e.Key))))
                .ToList();
        }

        private List<KeyValuePair<String, FtpEntryType>> List(Uri directory)
        {
            var entries = new List<KeyValuePair<String, FtpEntryType>>();
            var request = CreateRequest(directory, WebRequestMethods.Ftp.ListDirectoryDetails);
            using (var response = request.GetResponse())
            using (var reader = new StreamReader(response.GetResponseStream()))
            {
                String line;
                while ((line = reader.ReadLine()) != null)
                {
                    var unix = UnixEntry.Match(line);
                    if (unix.Success)
                    {
                        var name = unix.Groups["name"].Value;
                        switch (unix.Groups["type"].Value)
                        {
                            case "d":
                                entries.Add(new KeyValuePair<String, FtpEntryType>(name, FtpEntryType.Directory));
                                break;
                            case "l":
                                var arrow = name.IndexOf(" -> ", StringComparison.Ordinal);
                                entries.Add(new KeyValuePair<String, FtpEntryType>(arrow >= 0 ? name.Substring(0, arrow) : name, FtpEntryType.Link));
                                break;
                            default:
                                entries.Add(new KeyValuePair<String, FtpEntryType>(name, FtpEntryType.File));
                                break;
                        }
                        continue;
                    }
                    var dos = DosEntry.Match(line);
                    if (dos.Success)
                    {
                        var isDir = dos.Groups["size"].Value.Equals("<DIR>", StringComparison.OrdinalIgnoreCase);
                        entries.Add(new KeyValuePair<String, FtpEntryType>(dos.Groups["name"].Value, isDir ? FtpEntryType.Directory : FtpEntryType.File));
                    }
                }
            }
            return entries;
        }

        public Stream OpenRead(Uri uri)
        {
            var response = CreateRequest(uri, WebRequestMethods.Ftp.DownloadFile).GetResponse();
            return new TransferStream(response.GetResponseStream(), response.Close);
        }

        public Stream OpenRead(FtpFileInfo file)
        {
            return OpenRead(file.Uri);
        }

        /// <summary>
        /// The upload ends, and the server's answer is checked, when the stream is closed.
        /// </summary>
        public Stream OpenWrite(Uri uri)
        {
            var request = CreateRequest(uri, WebRequestMethods.Ftp.UploadFile);
            return new TransferStream(request.GetRequestStream(), () => request.GetResponse().Close());
        }

        /// <summary>
        /// A data connection stream that runs an action after it is closed.
        /// </summary>
        private sealed class TransferStream : Stream
        {
            private readonly Stream _inner;
            private Action _onClose;

            public TransferStream(Stream inner, Action onClose)
            {
                _inner = inner;
                _onClose = onClose;
            }

            public override bool CanRead { get { return _inner.CanRead; } }
            public override bool CanSeek { get { return false; } }
            public override bool CanWrite { get { return _inner.CanWrite; } }
            public override long Length { get { throw new NotSupportedException(); } }
            public override long Position
            {
                get { throw new NotSupportedException(); }
                set { throw new NotSupportedException(); }
            }
            public override void Flush() { _inner.Flush(); }
            public override int Read(byte[] buffer, int offset, int count) { return _inner.Read(buffer, offset, count); }
            public override void Write(byte[] buffer, int offset, int count) { _inner.Write(buffer, offset, count); }
            public override long Seek(long offset, SeekOrigin origin) { throw new NotSupportedException(); }
            public override void SetLength(long value) { throw new NotSupportedException(); }

            protected override void Dispose(bool disposing)
            {
                if (disposing && _onClose != null)
                {
                    _inner.Dispose();
                    var onClose = _onClose;
                    _onClose = null;
                    onClose();
                }
                base.Dispose(disposing);
            }
        }
    }
}
