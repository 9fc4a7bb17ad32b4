/*
 * Manages framework users, groups and the association records that link them, and leaves all
 * persistence to three business objects built once in the constructor. Composite operations such
 * as inserting a user with groups, updating membership or deleting a user with its links open a
 * TransactionScope. They then call Publish, Delete or Search step by step and call Complete only
 * after every step reports success, so an early false return leaves the scope uncompleted and it
 * rolls back on disposal. An association points at a user through IdFw07 and at a group through
 * IdFw06, and the search helpers filter on those columns. A preferred group is marked by FlgPref
 * set to 1 on the association, and several methods look up a user by username or a group by code
 * before changing that flag.
 */
namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Transactions;

    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.Alyante.FW_TabelleModulo;

    
    public class UtenteGruppoService : IUtenteGruppoService, IServiceActivation
    {
        /// <summary>
        /// The constructor creates each of these three business objects once and every method
        /// shares them; all association reads and writes go through _associationBiz, even when a
        /// user or group operation drives them.
        /// </summary>
        private readonly IUtenteFWBiz _userBiz;
        private readonly IGruppoFWBiz _groupBiz;
        private readonly IAssociazioneGruppoUtenteFWBiz _associationBiz;

        /// <summary>
        /// Builds a single BizFactory and asks it for the three business objects; the service keeps
        /// no other state, so nothing carries over between calls except these objects.
        /// </summary>
        public UtenteGruppoService()
        {
            var factory = new BizFactory();
            this._userBiz = factory.CreateBiz<IUtenteFWBiz>();
            this._groupBiz = factory.CreateBiz<IGruppoFWBiz>();
            this._associationBiz = factory.CreateBiz<IAssociazioneGruppoUtenteFWBiz>();
        }

        #region User

        public SolraDex.Alyante.FW_TabelleModulo.UtenteFW CreateEntityUser()
        {
            return this._userBiz.CreateEntity();
        }

        /// <summary>
        /// Publishes the user and then one association per group inside one transaction scope, and
        /// returns true only when every publish succeeded and the scope was completed. A null or
        /// empty group list returns false before anything is written, so a user is never saved here
        /// without at least one group. A failed publish returns from inside the using block without
        /// Complete, and disposal then rolls back the scope, including the user already published.
        /// </summary>
        public bool InsertUserWithGroups(SolraDex.Alyante.FW_TabelleModulo.UtenteFW user, IList<SolraDex.Alyante.FW_TabelleModulo.GruppoFW> groups, string groupPrefCode)
        {
            if (user == null)
            {
                throw new System.ArgumentNullException("user");
            }

            if (groups == null || groups.Count == 0)
            {
                return false;
            }

            bool res;

            using (var ts = new TransactionScope(TransactionScopeOption.Required, AbstractConnectionProvider.GetTransactionOptions()))
            {
                // Returning at this point leaves the scope uncompleted, so nothing from this call
                // is kept.
                res = this._userBiz.Publish(user);

                if (!res)
                {
                    return false;
                }

                foreach (SolraDex.Alyante.FW_TabelleModulo.GruppoFW g in groups)
                {
                    var association = this._associationBiz.CreateEntity();

                    association.UtenteFW = user;
                    association.GruppoFW = g;

                    // string.Equals is ordinal and case-sensitive: with groupPrefCode "ADM", a
                    // group coded "adm" is not flagged. Every group whose code matches gets
                    // FlgPref 1, and the others keep the value CreateEntity gave them. If
                    // groupPrefCode is null, a group is flagged only if its own Codice is also
                    // null.
                    if (string.Equals(g.Codice, groupPrefCode))
                    {
                        association.FlgPref = 1;
                    }

                    res = this._associationBiz.Publish(association);

                    if (!res)
                    {
                        return false;
                    }
                }

                // Complete is reached only after the user and every association were published, so
                // res is true at this point.
                ts.Complete();
            }

            return res;
        }

        /// <summary>
        /// Saves the user and then applies membership changes in a fixed order: add groups, remove
        /// groups, set the preferred flag, clear the preferred flag. It returns false without
        /// opening a transaction when no stored user matches user.CurrentKey. Because clearing runs
        /// last, passing the same code as preferredGroupToAdd and preferredGroupToRemove leaves
        /// FlgPref at 0. Any failure returns from inside the scope without Complete, so the whole
        /// update is rolled back.
        /// </summary>
        public bool UpdateUser(SolraDex.Alyante.FW_TabelleModulo.UtenteFW user, IList<SolraDex.Alyante.FW_TabelleModulo.GruppoFW> groupsToAdd = null, IList<SolraDex.Alyante.FW_TabelleModulo.GruppoFW> groupsToRemove = null, string preferredGroupToAdd = "", string preferredGroupToRemove = "")
        {
            if (user == null)
            {
                throw new System.ArgumentNullException("user");
            }

            bool res = false;

            var un = this._userBiz.Read(user.CurrentKey);

            if (un == null)
            {
                return false;
            }

            using (var ts = new TransactionScope(TransactionScopeOption.Required, AbstractConnectionProvider.GetTransactionOptions()))
            {
                // PublishAndReload replaces the user reference with the reloaded entity, so the
                // associations created and searched below use that instance and its Id.
                res = this._userBiz.PublishAndReload(ref user);

                if (res)
                {
                    // New associations are published without touching FlgPref. To make one of
                    // these groups preferred, name it in preferredGroupToAdd; that step runs
                    // afterwards and finds the association just created.
                    if (groupsToAdd != null && groupsToAdd.Count > 0)
                    {
                        foreach (SolraDex.Alyante.FW_TabelleModulo.GruppoFW g in groupsToAdd)
                        {
                            var association = this._associationBiz.CreateEntity();
                            association.UtenteFW = user;
                            association.GruppoFW = g;
                            res = this._associationBiz.Publish(association);

                            if (!res)
                            {
                                return false;
                            }
                        }
                    }

                    // For each group to remove, all of the user's associations are searched again
                    // and every one whose group code equals g.Codice is deleted. A code with no
                    // matching association deletes nothing and is not treated as an error.
                    if (groupsToRemove != null && groupsToRemove.Count > 0)
                    {
                        foreach (SolraDex.Alyante.FW_TabelleModulo.GruppoFW g in groupsToRemove)
                        {
                            var req = new SimpleSearchRequestInfo("AssociazioneGruppoUtenteFWSet", false, "Id");
                            req.AddSearch("IdFw07", SearchComparer.EqualsComparer, user.Id);

                            EntityCollection<BaseEntity> data = this._associationBiz.Search(req);
                            foreach (var association in data.OfType<SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW>())
                            {
                                // The search can return an association without its group loaded,
                                // and the Codice comparison below needs it, so the group is loaded
                                // by IdFw06.
                                if (association.GruppoFW == null)
                                {
                                    association.LoadExternal("GruppoFW", new SolraDex.Alyante.FW_TabelleModulo.GruppoFW.GruppoFWKey() { Id = association.IdFw06 });
                                }

                                if (string.Equals(association.GruppoFW.Codice, g.Codice))
                                {
                                    res = this._associationBiz.Delete(association);
                                    if (!res)
                                    {
                                        return false;
                                    }
                                }
                            }
                        }
                    }

                    // The flag is set only on an existing association. If the code matches no
                    // group, or the user is not in that group, the step is skipped silently and
                    // the result stays true.
                    if (!string.IsNullOrEmpty(preferredGroupToAdd))
                    {
                        var gr = this.SearchGroupByCode(preferredGroupToAdd);
                        // SearchAssociationByUserIdAndGroupId takes the group id first and the
                        // user id second.
                        var ass = gr == null ? null : this.SearchAssociationByUserIdAndGroupId(gr.Id, user.Id);

                        if (ass != null)
                        {
                            ass.UtenteFW = user;
                            ass.GruppoFW = gr;
                            ass.FlgPref = 1;

                            res = this._associationBiz.Publish(ass);
                            if (!res)
                            {
                                return false;
                            }
                        }
                    }

                    // Mirrors the step above but writes FlgPref 0. It runs after that step, so its
                    // value is the one kept when both parameters name the same group.
                    if (!string.IsNullOrEmpty(preferredGroupToRemove))
                    {
                        var gr = this.SearchGroupByCode(preferredGroupToRemove);
                        var ass = gr == null ? null : this.SearchAssociationByUserIdAndGroupId(gr.Id, user.Id);

                        if (ass != null)
                        {
                            ass.UtenteFW = user;
                            ass.GruppoFW = gr;
                            ass.FlgPref = 0;

                            res = this._associationBiz.Publish(ass);
                            if (!res)
                            {
                                return false;
                            }
                        }
                    }
                }
                else
                {
                    return false;
                }

                ts.Complete();
            }

            return res;
        }

        /// <summary>
        /// Deletes every association whose IdFw07 equals the user's Id and then the user, all in
        /// one transaction scope. The associations go first so that no link row is left pointing at
        /// a deleted user. If any delete fails, the method returns false without Complete and the
        /// scope rolls back. With no associations, the result is just that of deleting the user.
        /// </summary>
        public bool DeleteUserAndItsAssociations(SolraDex.Alyante.FW_TabelleModulo.UtenteFW user)
        {
            if (user == null)
            {
                throw new System.ArgumentNullException("user");
            }

            bool res = false;

            using (var ts = new TransactionScope(TransactionScopeOption.Required, AbstractConnectionProvider.GetTransactionOptions()))
            {
                var req = new SimpleSearchRequestInfo("AssociazioneGruppoUtenteFWSet", false, "Id");
                req.AddSearch("IdFw07", SearchComparer.EqualsComparer, user.Id);

                EntityCollection<BaseEntity> data = this._associationBiz.Search(req);
                foreach (var association in data.OfType<SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW>())
                {
                    res = this._associationBiz.Delete(association);
                    if (!res)
                    {
                        return false;
                    }
                }

                res = this._userBiz.Delete(user);
                if (!res)
                {
                    return false;
                }

                ts.Complete();
            }

            return res;
        }

        /// <summary>
        /// Collects the groups of the user identified by userId.idUtente: it searches associations
        /// on IdFw07 and loads each association's group through IdFw06. The load happens every time
        /// here, while the other lookups first check whether GruppoFW is null. The result is a new
        /// list, empty rather than null when the user has no associations.
        /// </summary>
        public IList<SolraDex.Alyante.FW_TabelleModulo.GruppoFW> GetGroupsByUser(GetGroupsByUtenteRequest userId)
        {
            List<SolraDex.Alyante.FW_TabelleModulo.GruppoFW> result = new List<SolraDex.Alyante.FW_TabelleModulo.GruppoFW>();
            SimpleSearchRequestInfo req = new SimpleSearchRequestInfo("AssociazioneGruppoUtenteFWSet", false, "Id");
            req.AddSearch("IdFw07", SearchComparer.EqualsComparer, userId.idUtente);

            EntityCollection<BaseEntity> data = this._associationBiz.Search(req);
            foreach (var association in data.OfType<SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW>())
            {
                association.LoadExternal("GruppoFW", new SolraDex.Alyante.FW_TabelleModulo.GruppoFW.GruppoFWKey() { Id = association.IdFw06 });
                result.Add(association.GruppoFW);
            }

            return result;
        }

        /// <summary>
        /// Passes a search built by the caller straight to the user business object; this method
        /// adds only the null check.
        /// </summary>
        public EntityCollection<BaseEntity> SearchUsers(SimpleSearchRequestInfo expression)
        {
            if (expression is null)
            {
                throw new ArgumentNullException($"{nameof(expression)}");
            }

            return this._userBiz.Search(expression);
        }

        /// <summary>
        /// Returns the first user the search finds whose Username equals the given value, or null
        /// when none matches. InsertGroup and UpdateGroup use the null result to skip that name
        /// instead of failing.
        /// </summary>
        public SolraDex.Alyante.FW_TabelleModulo.UtenteFW SearchUserByUsername(string username)
        {
            SimpleSearchRequestInfo expression = new SimpleSearchRequestInfo("UtenteFWSet", "Id");
            expression.AddSearch("Username", SearchComparer.EqualsComparer, (object)username);
            BaseEntity baseEntity = this._userBiz.Search(expression).FirstOrDefault<BaseEntity>();
            if (baseEntity != null)
                return (SolraDex.Alyante.FW_TabelleModulo.UtenteFW)baseEntity;
            return (SolraDex.Alyante.FW_TabelleModulo.UtenteFW)null;
        }
        /// <summary>
        /// A user counts as valid only when the business object's own validation passes and the
        /// user already has at least one stored group association. A user that passes validation
        /// but belongs to no group returns false.
        /// </summary>
        public bool ValidateUser(SolraDex.Alyante.FW_TabelleModulo.UtenteFW user)
        {
            if (user == null)
                throw new ArgumentNullException(string.Format("{0}", "user"));
            if (!this._userBiz.Validate((BaseEntity)user))
                return false;
            IList<SolraDex.Alyante.FW_TabelleModulo.GruppoFW> groupsByUser = this.GetGroupsByUser(new GetGroupsByUtenteRequest()
            {
                idUtente = user.Id
            });
            if (groupsByUser == null || !groupsByUser.Any<SolraDex.Alyante.FW_TabelleModulo.GruppoFW>())
                return false;
            return true;
        }

        /// <summary>
        /// Finds the user's association with FlgPref equal to 1 and returns its group, loading the
        /// group by IdFw06 when the search left it empty. Enumerable.First throws
        /// InvalidOperationException when the user has no preferred association, so callers must
        /// only ask about users that have one. If several associations are flagged, the first one
        /// the search returns is used.
        /// </summary>
        public SolraDex.Alyante.FW_TabelleModulo.GruppoFW GetPreferentialGroup(SolraDex.Alyante.FW_TabelleModulo.UtenteFW user)
        {
            if (user == null)
                throw new ArgumentNullException(string.Format("{0}", "user"));
            SimpleSearchRequestInfo expression = new SimpleSearchRequestInfo("AssociazioneGruppoUtenteFWSet", "Id");
            expression.AddSearch("IdFw07", SearchComparer.EqualsComparer, (object)user.Id);
            expression.AddSearch("FlgPref", SearchComparer.EqualsComparer, (object)1);
            SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW association = (SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW)this._associationBiz.Search(expression).First<BaseEntity>();
            if (association.GruppoFW == null)
                association.LoadExternal("GruppoFW", (BaseKey)new SolraDex.Alyante.FW_TabelleModulo.GruppoFW.GruppoFWKey()
                {
                    Id = association.IdFw06
                });
            return association.GruppoFW;
        }

        #endregion

        #region Group

        public SolraDex.Alyante.FW_TabelleModulo.GruppoFW CreateEntityGroup()
        {
            return this._groupBiz.CreateEntity();
        }

        /// <summary>
        /// Publishes the group with reload and links each user in usersToAdd. It then sets FlgPref
        /// to 1 on the association of each user named in preferredUserNameUser. All of this runs in
        /// one scope. Names that match no user, and users not linked to this group, are skipped, so
        /// a preferred user normally has to be in usersToAdd as well. A failed publish returns
        /// false without Complete, which also rolls back the new group.
        /// </summary>
        public bool InsertGroup(SolraDex.Alyante.FW_TabelleModulo.GruppoFW group, IList<SolraDex.Alyante.FW_TabelleModulo.UtenteFW> usersToAdd = null, IList<string> preferredUserNameUser = null)
        {
            if (group == null)
                throw new ArgumentNullException(string.Format("{0}", "group"));
            bool flag = false;
            using (TransactionScope transactionScope = new TransactionScope(TransactionScopeOption.Required, AbstractConnectionProvider.GetTransactionOptions()))
            {
                // The reloaded group replaces the argument so that group.Id, used by the
                // association lookups below, holds the stored value.
                flag = this._groupBiz.PublishAndReload(ref group);
                if (!flag)
                    return false;
                if (usersToAdd != null && usersToAdd.Any<SolraDex.Alyante.FW_TabelleModulo.UtenteFW>())
                {
                    foreach (SolraDex.Alyante.FW_TabelleModulo.UtenteFW user in (IEnumerable<SolraDex.Alyante.FW_TabelleModulo.UtenteFW>)usersToAdd)
                    {
                        SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW entity = this._associationBiz.CreateEntity();
                        entity.UtenteFW = user;
                        entity.GruppoFW = group;
                        flag = this._associationBiz.Publish(entity);
                        if (!flag)
                            return false;
                    }
                }
                if (preferredUserNameUser != null && preferredUserNameUser.Count > 0)
                {
                    foreach (string str in (IEnumerable<string>)preferredUserNameUser)
                    {
                        SolraDex.Alyante.FW_TabelleModulo.UtenteFW user = this.SearchUserByUsername(str);
                        if (!(user == null))
                        {
                            SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW associationByUserIdAndGroupId = this.SearchAssociationByUserIdAndGroupId(group.Id, user.Id);
                            if (associationByUserIdAndGroupId != null)
                            {
                                associationByUserIdAndGroupId.UtenteFW = user;
                                associationByUserIdAndGroupId.GruppoFW = group;
                                associationByUserIdAndGroupId.FlgPref = (byte)1;
                                flag = this._associationBiz.Publish(associationByUserIdAndGroupId);
                                if (!flag)
                                    return false;
                            }
                        }
                    }
                }
                transactionScope.Complete();
            }
            return flag;
        }

        /// <summary>
        /// Removes the given users from one group as an all-or-nothing step. If any user has no
        /// association with the group, or a delete fails, the method returns false without Complete
        /// and the deletions already made in the scope roll back. An empty users list completes the
        /// scope and returns true. Only the links are deleted, not the users.
        /// </summary>
        public bool RemoveUsersFromGroups(SolraDex.Alyante.FW_TabelleModulo.GruppoFW group, IList<SolraDex.Alyante.FW_TabelleModulo.UtenteFW> users)
        {
            if (group == null)
                throw new ArgumentNullException(string.Format("{0}", "group"));
            if (users == null)
                throw new ArgumentNullException(string.Format("{0}", "users"));
            using (TransactionScope transactionScope = new TransactionScope(TransactionScopeOption.Required, AbstractConnectionProvider.GetTransactionOptions()))
            {
                foreach (SolraDex.Alyante.FW_TabelleModulo.UtenteFW user in (IEnumerable<SolraDex.Alyante.FW_TabelleModulo.UtenteFW>)users)
                {
                    SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW associationByUserIdAndGroupId = this.SearchAssociationByUserIdAndGroupId(group.Id, user.Id);
                    if (associationByUserIdAndGroupId == null)
                        return false;
                    if (!this._associationBiz.Delete((BaseEntity)associationByUserIdAndGroupId))
                        return false;
                }
                transactionScope.Complete();
            }
            return true;
        }

        /// <summary>
        /// Works like InsertGroup with an extra removal step, running adds, removals,
        /// preferred-flag sets and preferred-flag clears in that order within one scope. Unlike
        /// RemoveUsersFromGroups, a user in usersToRemove with no association is skipped rather
        /// than failing the call. A user both added and removed ends up unlinked, and the
        /// preferred-name steps for that user then find no association and do nothing. A name
        /// present in both preferred lists ends with FlgPref 0 because clearing runs last.
        /// </summary>
        public bool UpdateGroup(SolraDex.Alyante.FW_TabelleModulo.GruppoFW group, IList<SolraDex.Alyante.FW_TabelleModulo.UtenteFW> usersToAdd = null, IList<SolraDex.Alyante.FW_TabelleModulo.UtenteFW> usersToRemove = null, IList<string> preferredUserNameUserToAdd = null, IList<string> preferredUserNameUserToRemove = null)
        {
            if (group == null)
                throw new ArgumentNullException(string.Format("{0}", "group"));
            bool flag = false;
            using (TransactionScope transactionScope = new TransactionScope(TransactionScopeOption.Required, AbstractConnectionProvider.GetTransactionOptions()))
            {
                flag = this._groupBiz.PublishAndReload(ref group);
                if (!flag)
                    return false;
                if (usersToAdd != null && usersToAdd.Any<SolraDex.Alyante.FW_TabelleModulo.UtenteFW>())
                {
                    foreach (SolraDex.Alyante.FW_TabelleModulo.UtenteFW user in (IEnumerable<SolraDex.Alyante.FW_TabelleModulo.UtenteFW>)usersToAdd)
                    {
                        SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW entity = this._associationBiz.CreateEntity();
                        entity.UtenteFW = user;
                        entity.GruppoFW = group;
                        flag = this._associationBiz.Publish(entity);
                        if (!flag)
                            return false;
                    }
                }
                if (usersToRemove != null && usersToRemove.Any<SolraDex.Alyante.FW_TabelleModulo.UtenteFW>())
                {
                    foreach (SolraDex.Alyante.FW_TabelleModulo.UtenteFW user in (IEnumerable<SolraDex.Alyante.FW_TabelleModulo.UtenteFW>)usersToRemove)
                    {
                        SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW associationByUserIdAndGroupId = this.SearchAssociationByUserIdAndGroupId(group.Id, user.Id);
                        if (associationByUserIdAndGroupId != null)
                        {
                            flag = this._associationBiz.Delete((BaseEntity)associationByUserIdAndGroupId);
                            if (!flag)
                                return false;
                        }
                    }
                }
                if (preferredUserNameUserToAdd != null && preferredUserNameUserToAdd.Count > 0)
                {
                    foreach (string str in (IEnumerable<string>)preferredUserNameUserToAdd)
                    {
                        SolraDex.Alyante.FW_TabelleModulo.UtenteFW user = this.SearchUserByUsername(str);
                        if (!(user == null))
                        {
                            SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW associationByUserIdAndGroupId = this.SearchAssociationByUserIdAndGroupId(group.Id, user.Id);
                            if (associationByUserIdAndGroupId != null)
                            {
                                associationByUserIdAndGroupId.UtenteFW = user;
                                associationByUserIdAndGroupId.GruppoFW = group;
                                associationByUserIdAndGroupId.FlgPref = (byte)1;
                                flag = this._associationBiz.Publish(associationByUserIdAndGroupId);
                                if (!flag)
                                    return false;
                            }
                        }
                    }
                }
                if (preferredUserNameUserToRemove != null && preferredUserNameUserToRemove.Count > 0)
                {
                    foreach (string str in (IEnumerable<string>)preferredUserNameUserToRemove)
                    {
                        SolraDex.Alyante.FW_TabelleModulo.UtenteFW user = this.SearchUserByUsername(str);
                        if (!(user == null))
                        {
                            SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW associationByUserIdAndGroupId = this.SearchAssociationByUserIdAndGroupId(group.Id, user.Id);
                            if (associationByUserIdAndGroupId != null)
                            {
                                associationByUserIdAndGroupId.UtenteFW = user;
                                associationByUserIdAndGroupId.GruppoFW = group;
                                associationByUserIdAndGroupId.FlgPref = (byte)0;
                                flag = this._associationBiz.Publish(associationByUserIdAndGroupId);
                                if (!flag)
                                    return false;
                            }
                        }
                    }
                }
                transactionScope.Complete();
            }
            return flag;
        }

        /// <summary>
        /// Refuses to delete a group that still has any associated user, so members must be removed
        /// first. Otherwise it deletes the group directly, without opening a transaction scope. A
        /// false result can therefore mean either that the group still has members or that the
        /// delete failed.
        /// </summary>
        public bool DeleteGroup(SolraDex.Alyante.FW_TabelleModulo.GruppoFW group)
        {
            if (group == null)
                throw new ArgumentNullException(string.Format("{0}", "group"));
            if (this.GetUsersByGroup(group.Id).Any<SolraDex.Alyante.FW_TabelleModulo.UtenteFW>())
                return false;
            return this._groupBiz.Delete((BaseEntity)group);
        }

        /// <summary>
        /// Returns the users linked to groupId: it searches associations on IdFw06 and loads each
        /// one's user through IdFw07. The list is empty when the group has no associations;
        /// DeleteGroup relies on this to decide whether deletion is allowed.
        /// </summary>
        public IList<SolraDex.Alyante.FW_TabelleModulo.UtenteFW> GetUsersByGroup(int groupId)
        {
            List<SolraDex.Alyante.FW_TabelleModulo.UtenteFW> userFwList = new List<SolraDex.Alyante.FW_TabelleModulo.UtenteFW>();
            SimpleSearchRequestInfo expression = new SimpleSearchRequestInfo("AssociazioneGruppoUtenteFWSet", false, "Id");
            expression.AddSearch("IdFw06", SearchComparer.EqualsComparer, groupId);
            EntityCollection<BaseEntity> data = this._associationBiz.Search(expression);
            foreach (var ass in data.OfType<SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW>())
            {
                ass.LoadExternal("UtenteFW", (BaseKey)new SolraDex.Alyante.FW_TabelleModulo.UtenteFW.UtenteFWKey()
                {
                    Id = ass.IdFw07
                });
                userFwList.Add(ass.UtenteFW);
            }
            return (IList<SolraDex.Alyante.FW_TabelleModulo.UtenteFW>)userFwList;
        }

        public EntityCollection<BaseEntity> SearchGroups(SimpleSearchRequestInfo expression)
        {
            if (expression == null)
                throw new ArgumentNullException(string.Format("{0}", "expression"));
            return this._groupBiz.Search(expression);
        }

        /// <summary>
        /// Returns the first group the search finds whose Codice equals the given code, or null
        /// when none matches; UpdateUser relies on the null to skip a preferred-group change.
        /// </summary>
        public SolraDex.Alyante.FW_TabelleModulo.GruppoFW SearchGroupByCode(string code)
        {
            SimpleSearchRequestInfo expression = new SimpleSearchRequestInfo("GruppoFWSet", "Codice");
            expression.AddSearch("Codice", SearchComparer.EqualsComparer, code);
            BaseEntity baseEntity = this._groupBiz.Search(expression).FirstOrDefault();
            if (baseEntity == null)
                return (SolraDex.Alyante.FW_TabelleModulo.GruppoFW)null;
            return (SolraDex.Alyante.FW_TabelleModulo.GruppoFW)baseEntity;
        }

        public bool ValidateGroup(SolraDex.Alyante.FW_TabelleModulo.GruppoFW group)
        {
            return this._groupBiz.Validate((BaseEntity)group);
        }

        #endregion

        #region Association

        public SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW CreateEntityAssociation()
        {
            return this._associationBiz.CreateEntity();
        }

        /// <summary>
        /// Publishes one association on its own; this method opens no transaction scope, and the
        /// links and FlgPref are whatever the caller set on the entity.
        /// </summary>
        public bool PublishAssociation(SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW association)
        {
            if (association == null)
                throw new ArgumentNullException(string.Format("{0}", "association"));
            return this._associationBiz.Publish(association);
        }

        /// <summary>
        /// Like PublishAssociation, but the ref parameter replaces the caller's reference with the
        /// reloaded entity.
        /// </summary>
        public bool PublishAndReloadAssociazione(ref SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW association)
        {
            if (association == null)
                throw new ArgumentNullException(string.Format("{0}", "association"));
            return this._associationBiz.PublishAndReload(ref association);
        }

        public bool DeleteAssociation(SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW association)
        {
            if (association == null)
                throw new ArgumentNullException(string.Format("{0}", "association"));
            return this._associationBiz.Delete((BaseEntity)association);
        }

        public EntityCollection<BaseEntity> SearchAssociation(SimpleSearchRequestInfo expression)
        {
            if (expression == null)
                throw new ArgumentNullException(string.Format("{0}", "expression"));
            return this._associationBiz.Search(expression);
        }

        /// <summary>
        /// Looks up the link between one user and one group by filtering on both IdFw07 and IdFw06,
        /// and returns the first hit or null. The group id comes first: callers such as InsertGroup
        /// pass group.Id and then user.Id, and swapping the two would search for a different pair.
        /// </summary>
        public SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW SearchAssociationByUserIdAndGroupId(int groupId, int userId)
        {
            SimpleSearchRequestInfo expression = new SimpleSearchRequestInfo("AssociazioneGruppoUtenteFWSet", false, "Id");
            expression.AddSearch("IdFw07", SearchComparer.EqualsComparer, (object)userId);
            expression.AddSearch("IdFw06", SearchComparer.EqualsComparer, (object)groupId);
            BaseEntity baseEntity = this._associationBiz.Search(expression).FirstOrDefault<BaseEntity>();
            if (baseEntity == null)
                return (SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW)null;
            return (SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW)baseEntity;
        }

        public bool ValidateAssociation(SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW association)
        {
            if (association == null)
                throw new ArgumentNullException(string.Format("{0}", "association"));
            return this._associationBiz.Validate((BaseEntity)association);
        }

        /// <summary>
        /// Reads an entity of any of the three kinds by checking the runtime type of the key and
        /// passing it to the matching business object. A null key, or a key of any other type,
        /// fails all three checks and yields null.
        /// </summary>
        public BaseEntity Read(BaseKey key)
        {
            if (key is SolraDex.Alyante.FW_TabelleModulo.UtenteFW.UtenteFWKey)
            {
                return this._userBiz.Read((SolraDex.Alyante.FW_TabelleModulo.UtenteFW.UtenteFWKey)key);
            }
            else if (key is SolraDex.Alyante.FW_TabelleModulo.GruppoFW.GruppoFWKey)
            {
                return this._groupBiz.Read((SolraDex.Alyante.FW_TabelleModulo.GruppoFW.GruppoFWKey)key);
            }
            else if (key is SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW.AssociazioneGruppoUtenteFWKey)
            {
                return this._associationBiz.Read((SolraDex.Alyante.FW_TabelleModulo.AssociazioneGruppoUtenteFW.AssociazioneGruppoUtenteFWKey)key);
            }

            return null;
        }

        #endregion
    }
}
