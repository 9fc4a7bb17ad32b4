/*
 * Names the device kinds, with Desktop, Browser, Tablet and Mobile numbered 1 to 4 after None.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione tipo Device proteo
    [Serializable]
    public enum ProteoDeviceType
    {
        None = 0,
        Desktop,
        Browser,
        Tablet,
        Mobile
    }
    #endregion
}
