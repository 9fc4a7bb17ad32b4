/*
 * Declares user and group administration in one service, covering users (UtenteFW), groups
 * (GruppoFW) and the associations between them (AssociazioneGruppoUtenteFW). For each kind it can
 * create an entity, validate, insert or publish, search and delete. Searches take a
 * SimpleSearchRequestInfo and return untyped BaseEntity collections, and Read fetches an entity by
 * its BaseKey.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Service which gives a user ability to manage the IUtenteGruppoService.<br />
	/// </summary>
	public interface IUtenteGruppoService : SolraDex.AlyCE.Biz.IServiceActivation
	{
        /// <summary>
        /// Returns a new user entity; CreateEntityGroup and CreateEntityAssociation do the same for
        /// groups and associations.
        /// </summary>
        UtenteFW CreateEntityUser();
        /// <summary>
        /// This function let the user define a valid entity, associated to a group specified in the parameter.
        /// </summary>
        /// <param name="user">user's entity</param>
        /// <param name="groups">relation group with User</param>
        /// <param name="groupPrefCode">group default</param>
        /// <returns>bool</returns>
        bool InsertUserWithGroups(UtenteFW user, IList<GruppoFW> groups, string groupPrefCode);

        /// <summary>
        /// The membership lists default to null and the preferred-group codes default to empty
        /// strings, so a call that passes only the user passes no group changes.
        /// </summary>
        bool UpdateUser(UtenteFW user,
                        IList<GruppoFW> groupsToAdd = null,
                        IList<GruppoFW> groupsToRemove = null,
                        string preferredGroupToAdd = "",
                        string preferredGroupToRemove = "");

        bool DeleteUserAndItsAssociations(UtenteFW user);

        /// <summary>
        /// Takes a request object, not a plain id, whatever the parameter name says.
        /// </summary>
        IList<GruppoFW> GetGroupsByUser(GetGroupsByUtenteRequest userId);

        UtenteFW SearchUserByUsername(string username);

        EntityCollection<BaseEntity> SearchUsers(SolraDex.AlyCE.Common.SimpleSearchRequestInfo expression);

        bool ValidateUser(UtenteFW user);

        GruppoFW GetPreferentialGroup(UtenteFW user);
        GruppoFW CreateEntityGroup();

        /// <summary>
        /// Users to add and their preferred user names are separate optional lists, both null by
        /// default.
        /// </summary>
        bool InsertGroup(GruppoFW group, IList<UtenteFW> usersToAdd = null, IList<string> preferredUserNameUser = null);

        bool RemoveUsersFromGroups(GruppoFW group, IList<UtenteFW> users);

        bool UpdateGroup(GruppoFW group,
                        IList<UtenteFW> usersToAdd = null,
                        IList<UtenteFW> usersToRemove = null,
                        IList<string> preferredUserNameUserToAdd = null,
                        IList<string> preferredUserNameUserToRemove = null);
        bool DeleteGroup(GruppoFW group);

        IList<UtenteFW> GetUsersByGroup(int groupId);

        EntityCollection<BaseEntity> SearchGroups(SolraDex.AlyCE.Common.SimpleSearchRequestInfo expression);

        GruppoFW SearchGroupByCode(string code);

        bool ValidateGroup(GruppoFW group);

        AssociazioneGruppoUtenteFW CreateEntityAssociation();

        bool PublishAssociation(AssociazioneGruppoUtenteFW association);

        /// <summary>
        /// The ref parameter lets the method replace the caller's variable with the entity it
        /// reloads.
        /// </summary>
        bool PublishAndReloadAssociazione(ref AssociazioneGruppoUtenteFW association);

        bool DeleteAssociation(AssociazioneGruppoUtenteFW association);

        EntityCollection<BaseEntity> SearchAssociation(SolraDex.AlyCE.Common.SimpleSearchRequestInfo expression);

        /// <summary>
        /// The group id comes first and the user id second, the reverse of the method name.
        /// </summary>
        AssociazioneGruppoUtenteFW SearchAssociationByUserIdAndGroupId(int groupId, int userId);

        bool ValidateAssociation(AssociazioneGruppoUtenteFW association);

        BaseEntity Read(BaseKey key);
	}

}
