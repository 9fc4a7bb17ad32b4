/*
 * Bundles a status flag, a message and an IHUBEstrazione into a COM-visible result exposed through
 * IHUBDownloadMovimentidOut. The constructor fills all three fields.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [Guid("6f011dbd-4e88-4ff7-afdd-b10aae76a737")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBDownloadMovimentiOut:IHUBDownloadMovimentidOut
    {

        private bool _status;
        private string _message;
        private IHUBEstrazione _estrazione;

        /// <summary>
        /// Values are stored as passed, so estrazione may be null.
        /// </summary>
        public HUBDownloadMovimentiOut(bool status, string message, IHUBEstrazione estrazione)
        {
            _status = status;
            _message = message;
            _estrazione = estrazione;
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

        public IHUBEstrazione Estrazione
        {
            get
            {
                return _estrazione;
            }

            // Unlike Status and Message, this setter is public, so any caller holding the object
            // can replace the estrazione.
            set
            {
                _estrazione = value;
            }
        }
    }
}
