namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Description d'un membre d'une entité
    /// </summary>
    public interface IDescriptionMemberEntity : IDescriptionMember
    {
        /// <summary>
        /// Options du membre
        /// </summary>
        IOxMemberOptions Options { get; }

        /// <summary>
        /// Description du type du membre
        /// </summary>
        IDescriptionType DescriptionType { get; }
    }
}
