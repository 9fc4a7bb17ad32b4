/*
 * Returns a boolean status and a message to COM callers; the constructor sets both, and only code
 * in this assembly can change them afterwards through the internal setters.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    /// <summary>
    /// With ClassInterfaceType.None, COM clients reach these members only through IBaseOutput.
    /// </summary>
    [ComVisible(true)]
    [Guid("9b168e39-83ba-41ce-ac39-076fef07b625")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBAuthOutput : IBaseOutput
    {
        private bool _status;
        private string _message;

        public HUBAuthOutput(bool status, string message)
        {
            _status = status;
            _message = message;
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
    }
}
