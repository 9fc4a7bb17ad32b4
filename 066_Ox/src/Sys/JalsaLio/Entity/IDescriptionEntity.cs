using System.Collections.Generic;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Description d'une entité et de ses membres
    /// </summary>
    public interface IDescriptionEntity : IDescriptionType, IEnumerable<IDescriptionMemberEntity>
    {
        /// <summary>
        /// Liste des membres
        /// </summary>
        IList<IDescriptionMemberEntity> Members { get; }
    }
}
