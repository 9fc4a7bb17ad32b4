/*
 * Exposes a CLSFW_TEXTFILE through the shared IFileTXT interface, forwarding encoding reads,
 * writes and the server encoding check, and converting values between framework and shared enums
 * with ToShared and ToFw.
 */
using SolraDex.AlyCE.Shared.IO;
using FWBO_RESOURCE;

namespace SolraDex.AlyCE.IO
{
    internal class FileTXTAdapter : FileAdapter, IFileTXT
    {
        private CLSFW_TEXTFILE _file = null;

        public FileTXTAdapter()
            : this(new CLSFW_TEXTFILE())
        {
        }

        public FileTXTAdapter(CLSFW_TEXTFILE file)
            : base(file)
        {
            // A null argument is swapped for a new CLSFW_TEXTFILE so _file always has a target;
            // the base constructor has already received the argument as passed.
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
                return _file.EncodingCharset.ToShared();
            }
            set
            {
                _file.EncodingCharset = value.ToFw();
            }
        }

        public EncodingType CheckServerEncodingType()
        {
            return _file.CheckServerEncodingType().ToShared();
        }

        #endregion ITXTFile Membros
    }
}
