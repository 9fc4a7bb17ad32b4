/*
 * Event arguments pairing a required reference-class info object with the cancel flag passed to
 * the base class; construction throws ArgumentNullException when that object is null.
 */
using System;

namespace Ox.Framework.Sys.RegisterClasse.Classes
{
    public class PRISATRORefCancelEventArgs : PRISATROCancelEventArgs
    {
        public readonly PRISATROInfosClass InfosRefClass;

        public PRISATRORefCancelEventArgs(PRISATROInfosClass _InfosRefClass, bool Cancel)
            : base(Cancel)
        {
            if (_InfosRefClass != null)
            {
                this.InfosRefClass = _InfosRefClass;
            }
            else
            {
                throw new System.ArgumentNullException();
            }
        }

        /// <summary>
        /// Starts with the cancel flag false; the null check still applies through the chained
        /// constructor.
        /// </summary>
        public PRISATRORefCancelEventArgs(PRISATROInfosClass _InfosRefClass) : this(_InfosRefClass, false)
        {
        }
    }
}
