using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// identifie la langue dans laquelle la requette doit passer
    /// </summary>
    public enum ValnetiaCultureInfo
    {

        /// <summary>
        /// Values are stored and exchanged as integers, so existing numbers must not be renumbered.
        /// </summary>
        fr = 0,
        en = 1,
        es = 2,
        de = 3,
        it = 4,
        nl = 5,
        ca = 6,
        /// <summary>
        /// None is -1 and lies outside the range of real languages.
        /// </summary>
        None = -1
    }

}
