using System.Collections;
using System.Runtime.InteropServices;

namespace JalneTec
{
    /// <summary>
    /// Totals come from the provider and can exceed the items actually returned in each list.
    /// </summary>
    [ComVisible(true)]
    [Guid("be2affea-750e-49dd-87e8-fc30b65f4798")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IEntitySearchResponseCom
    {
        /// <summary>
        /// Numero totale di aziende trovate
        /// </summary>
        /// <remarks>
        /// Può contenere più risultati della lista size
        /// </remarks>
        [DispId(1)]
        int CompaniesTotalNumber { get; }

        /// <summary>
        /// Numero totale di possibili persone trovate
        /// </summary>
        /// <remarks>
        /// Può contenere più risultati della lista size
        /// </remarks>
        [DispId(2)]
        int PeopleTotalNumber { get; }

        /// <summary>
        /// Lista di possibili companies trovate
        /// </summary>
        /// <remarks>
        /// size &lt;= CompaniesTotalNumber
        /// </remarks>
        [DispId(3)]
        IEnumerable Companies { get; }

        /// <summary>
        /// Lista di possibili people trovate
        /// </summary>
        /// <remarks>
        /// size &lt;= PeopleTotalNumber
        /// </remarks>
        [DispId(4)]
        IEnumerable Peoples { get; }

    }
}
