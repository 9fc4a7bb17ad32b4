/*
 * COM-visible filter for IDrameliaServiceCom.EntitySearch; it adds ALL, which
 * EntitySearchFilterType lacks.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    public enum EntitySearchFilterTypeCom
    {
        COMPANIES_ONLY,
        PEOPLE_ONLY,
        ALL
    }
}
