/*
 * Wraps a status flag, a message and an IHUBAzienda object into one COM-visible result. All three
 * come from the constructor. Status and Message can be reassigned only inside this assembly, while
 * Azienda has a public setter.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [Guid("91d00cfc-e591-4af6-9db8-79ae1d0f0a8c")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBAziendaOut : IHUBAziendaOut
    {
        private bool _status;
        private string _message;
        private IHUBAzienda _azi;

        /// <summary>
        /// No argument is checked, so a null azienda is stored and later returned by Azienda.
        /// </summary>
        public HUBAziendaOut(bool status, string message, IHUBAzienda azienda)
        {
            _status = status;
            _message = message;
            _azi = azienda;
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

        public IHUBAzienda Azienda
        {
            get
            {
                return _azi;
            }

            set
            {
                _azi = value;
            }
        }
    }
}
