/*
 * Default factory handing out a new _SecurityKeyFilter bound to the given dictionary on every
 * call.
 */
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    internal sealed class _OxFactorySecurityKeyFilter : IOxFactorySecurityKeyFilter
    {
        #region IOxFactorySecurityKeyFilter Membres

        public IOxSecurityKeyFilter NewSecurityKeyFilter(IMelneLinDictonary wsDictionary)
        {
            return new _SecurityKeyFilter(wsDictionary);
        }

        #endregion
    }
}
