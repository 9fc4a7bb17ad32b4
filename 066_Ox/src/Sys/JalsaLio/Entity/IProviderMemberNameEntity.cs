namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Fournisseur du nom d'un membre d'une entité
    /// </summary>
    public interface IProviderMemberNameEntity
    {
        /// <summary>
        /// Recuperer le nom du membre
        /// </summary>
        /// <param name="descriptionEntity"></param>
        /// <param name="descriptionMember"></param>
        /// <returns></returns>
        string GetName(IDescriptionEntity descriptionEntity, IDescriptionMemberEntity descriptionMember);
    }
}
