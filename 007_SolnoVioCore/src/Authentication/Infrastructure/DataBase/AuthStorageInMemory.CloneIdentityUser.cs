/*
 * Copies all claims of a source user onto a target user, replacing the target's own claims inside
 * a storage transaction. It checks the target exists and the source has claims, deletes the
 * target's claims, reinserts each source claim under the target, stamps the target user, persists
 * storage and commits. Any failure is logged and rethrown as InvalidOperationException; success
 * returns true.
 */
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {

        #region IAuthDataFactory
        public bool CloneIdentityUser(int sourceUserId, int targetUserId)
        {
            try
            {
                User targetUser = _db.Users.FindById(targetUserId);
                if (targetUser == null)
                    throw new TargetException("Target user ID not found");

                // The claim objects returned here are themselves modified and inserted below.
                var claims = (IList<UserClaims>)GetIdentityUser(sourceUserId);
                if (claims.Any())
                {
                    var trn = _db.BeginTransaction();
                    using (trn)
                    {
                        // One timestamp is shared by every copied claim and the target user.
                        var dtNow = DateTime.UtcNow;

                        // A target stamped later than now counts as changed and aborts before
                        // anything is deleted.
                        if (targetUser.TimeStamp > dtNow)
                            throw new TargetException("Target data user changed !");

                        //	delete target user claims
                        _db.UserClaims.DeleteByUserId(targetUserId);

                        //  insert source user claims in target user
                        foreach (var cl in claims)
                        {
                            cl.UserId = targetUserId;
                            cl.TimeStamp = dtNow;
                            // Each copy gets a fresh id instead of keeping the source claim's id.
                            cl.Id = GetNewID("UserClaims");
                            _db.UserClaims.Insert(cl);
                        }

                        targetUser.TimeStamp = dtNow;
                        _db.Users.Update(targetUser);

                        //  persist the storage after clone operation
                        UpdateStorage();


                        trn.Commit();
                    }
                }
                else
                {
                    throw new TargetException("Source claims list is empty, my be User ID not exist.\n Nothing to do !");
                }
            }
            catch (Exception ex)
            {
                var msg = string.Format("Clone Identity from ID {0} to ID {1} error: {2} {3}", sourceUserId, targetUserId, ex.HResult, ex.Message);
                if (WebApi.Shared.HostLog.IsErrorEnabled())
                    WebApi.Shared.HostLog.Error(msg, null);

                // Every exception, including the TargetExceptions above, leaves as
                // InvalidOperationException carrying both user ids and the HResult.
                throw new InvalidOperationException(msg, ex);

            }

            return true;
        }
        #endregion
    }
}
