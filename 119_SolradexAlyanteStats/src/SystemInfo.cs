/*
 * System section of a sender. The network list is created on construction, and the custom block
 * stays null until assigned.
 */
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats
{
    public class SystemInfo
    {
        #region Constructor
        public SystemInfo()
        {
            Network = new NetworkInfo();
        }
        #endregion

        #region Public Properies

        public NetworkInfo Network { get; set; }

        public CustomExtension Custom { get; set; }
        #endregion
    }
}
