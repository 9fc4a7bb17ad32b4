/*
 * Returns a status flag, a message and an integer count to COM callers through IHUBEsitoUploadOut.
 * The constructor sets all three, and the internal setters let only code in this assembly change
 * them later.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [Guid("17c3809e-58fe-4698-8ed1-ed3b79045f8d")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBEsitoUploadOut:IHUBEsitoUploadOut
    {
        private bool _status;
        private string _message;

        private int _count;

        /// <summary>
        /// Count is stored without any range check, so zero or a negative value passes through
        /// unchanged to the Count getter.
        /// </summary>
        public HUBEsitoUploadOut(bool status, string message, int count)
        {
            _status = status;
            _message = message;
            _count = count;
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
