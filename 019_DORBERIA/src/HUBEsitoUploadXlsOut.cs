/*
 * Carries seven values to COM callers through IHUBEsitoUploadXlsOut: a status flag, a message, an
 * integer count, a boolean CausaliDefault, and the DataInizio, DataFine and GuidUpload strings.
 * The constructor sets every field in one call. Each property has an internal setter, so only code
 * in this assembly can change a value afterwards.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [Guid("14fd51f7-0500-4c1b-b0d5-0ad4ae2cfc0f")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBEsitoUploadXlsOut: IHUBEsitoUploadXlsOut
    {
        private bool _status;
        private string _message;

        private int _count;

        private bool _causalidefault;

        private string _datafine;

        private string _datainizio;

        private string _guidupload;

        /// <summary>
        /// The parameters put datainizio before datafine, while the fields are declared the other
        /// way round. Callers must pass the two strings in parameter order, since swapping them
        /// still compiles without error.
        /// </summary>
        public HUBEsitoUploadXlsOut(bool status, string message, int count, bool causalidefault, string datainizio, string datafine, string guidupload)
        {
            _status = status;
            _message = message;

            _count = count;
            _causalidefault = causalidefault;
            _datainizio = datainizio;
            _datafine = datafine;
            _guidupload = guidupload;
        }



        public int Count
        {
            get
            {
                return _count;
            }

            internal set
            {
                _count = value;
            }
        }

        public bool CausaliDefault
        {
            get
            {
                return _causalidefault;
            }

            internal set
            {
                _causalidefault = value;
            }
        }

        /// <summary>
        /// DataInizio and DataFine are plain strings, and no format is parsed or checked, so
        /// whatever text the constructor received is returned as is.
        /// </summary>
        public string DataInizio
        {
            get
            {
                return _datainizio;
            }

            internal set
            {
                _datainizio = value;
            }
        }

        public string DataFine
        {
            get
            {
                return _datafine;
            }
            internal set
            {
                _datafine = value;
            }
        }

        public string GuidUpload
        {
            get
            {
                return _guidupload;
            }

            internal set
            {
                _guidupload = value;
            }
        }

        public bool Status
        {
            get
            {
                return _status;
            }

            internal set
            {
                _status = value;
            }
        }

        public string Message
        {
            get
            {
                return _message;
            }

            internal set
            {
                _message = value;
            }
        }
    }
}
