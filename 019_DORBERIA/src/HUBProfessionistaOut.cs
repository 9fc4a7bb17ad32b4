/*
 * Packs a status flag, a message and an IHUBProfessionista into one COM-visible result exposed
 * through IHUBProfessionistaOut. The constructor sets all three fields, and the getters return
 * them directly.
 */
using System;
using System.Runtime.InteropServices;

namespace DORBERIA
{
    [ComVisible(true)]
    [Guid("43ae798f-3482-40d7-bc66-f157008781a2")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBProfessionistaOut : IHUBProfessionistaOut
    {
        private bool _status;
        private string _message;
        private IHUBProfessionista _prof;

        /// <summary>
        /// No argument is checked, so a null prof is kept and returned by Professionista.
        /// </summary>
        public HUBProfessionistaOut(bool status, string message, IHUBProfessionista prof)
        {
            _status = status;
            _message = message;

            _prof = prof;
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

        public IHUBProfessionista Professionista
        {
            get
            {
                return _prof;
            }

            // This setter is public, unlike the internal ones on Status and Message.
            set
            {
                _prof = value;
            }
        }
    }
}
