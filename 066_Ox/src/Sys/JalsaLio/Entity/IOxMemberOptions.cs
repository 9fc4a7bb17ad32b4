using System;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Options d'un membre
    /// </summary>
    public interface IOxMemberOptions : IDisposable
    {
        /// <summary>
        /// Description du membre
        /// </summary>
        IDescriptionMember DescriptionMember { get; }

        /// <summary>
        /// Options d'affichage du membre
        /// </summary>
        IMemberDisplayOptions MemberDisplayOptions { get; }
    }
}
