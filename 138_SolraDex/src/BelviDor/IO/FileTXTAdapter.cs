using SolraDex.BelviDor.Shared.IO;
using FWBO_RESOURCE;

namespace SolraDex.BelviDor.IO
{
    /// <summary>
    /// Exposes a library text file through IFileTXT. Every member forwards straight to the wrapped
    /// object, so behaviour and exceptions are the library's own.
    /// </summary>
    internal class FileTXTAdapter : FileAdapter, IFileTXT
    {
        private CLSFW_TEXTFILE _file = null;

        public FileTXTAdapter()
            : this(null)
        {
        }

        public FileTXTAdapter(CLSFW_TEXTFILE file)
            : base(file)
        {
            // With no file given, a new empty library text file is created so _file is never null.
            if (file == null)
            {
                file = new CLSFW_TEXTFILE();
            }

            _file = file;
        }

        #region ITXTFile Membros

        public EncodingType EncodingCharset
        {
            get
            {
                return _file.EncodingCharset;
            }
            set
            {
                _file.EncodingCharset = value;
            }
        }

        public EncodingType CheckServerEncodingType()
        {
            return _file.CheckServerEncodingType();
        }

        #endregion ITXTFile Membros
    }
}
