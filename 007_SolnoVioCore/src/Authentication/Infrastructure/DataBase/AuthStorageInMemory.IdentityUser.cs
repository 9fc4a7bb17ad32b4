/*
 * Reads and replaces a user's claim rows in the in-memory auth storage through the Simple.Data
 * `_db` object. GetIdentityUser returns the user's claims ordered by EnvId and ClaimId, or null
 * after logging if the query throws. SaveIdentityUser works inside one transaction: it checks the
 * user exists and has not changed since the caller read it, deletes all of the user's claims,
 * inserts one row per known claim in the DTO, stamps the user, calls UpdateStorage and only then
 * commits.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using System.Linq;
using Simple.Data;
using WebApi.Shared;
using SolnoVio.Core.Authentication.Infrastructure.DTO;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        #region IAuthDataFactory implement
        public IEnumerable<UserClaims> GetIdentityUser(int userid)
        {
            // Stays null when the query throws, so callers get null rather than an empty list on
            // failure.
            IEnumerable<UserClaims> result = null;
            try
            {
                result = _db.UserClaims.FindAllByUserId(userid).OrderByEnvId().OrderByClaimId().ToList<UserClaims>();
            }
            catch (Exception ex)
            {
                if (HostLog.IsErrorEnabled())
                {
                    string m = string.Format("GetIdentityUser of User ID {0} error: {1} {2}", userid, ex.HResult, ex.Message);
                    HostLog.Error(m);
                }
            }
            return result;
        }

        public bool SaveIdentityUser(UserClaimsHeadDTO userDto)
        {
            if (userDto == null) throw new ArgumentNullException("userDto");

            var autoClose = _db.BeginTransaction();
            using (autoClose)
            {
                try
                {
                    User theuser = _db.Users.FindById(userDto.UserId);
                    if (theuser == null)
                        throw new TargetException("User ID not found");
                    else
                    {
                        // Optimistic concurrency check: a stored stamp of 10:05 against a DTO
                        // stamp of 10:00 means another save happened after this caller's read, so
                        // the save is rejected.
                        if (theuser.TimeStamp > userDto.TimeStamp)
                            throw new TargetException("User data is changed !");
                    }
                    // The DTO's claims replace the whole existing set rather than being merged
                    // with it.
                    _db.UserClaims.DeleteByUserId(userDto.UserId);
                    
                    // One shared stamp goes on every new row and on the user, so they match.
                    DateTime timeStamp = DateTime.UtcNow;
                    
                    foreach (var item in userDto.Claims)
                    {
                        UserClaims newUserClaim = new UserClaims
                        {
                            Id = GetNewID("UserClaims"),
                            TimeStamp = timeStamp,
                            UserId = userDto.UserId,
                            EnvId = item.EnvId,
                        };
                        AuthClaim aclaim = _db.Claims.FindById(item.ClaimId);
                        if (aclaim != null)
                        {
                            newUserClaim.ClaimId = item.ClaimId;
                            // Only an override is stored: a claim default of "read" with item
                            // "read" gives null, while item "write" stores "write".
                            newUserClaim.Value = (aclaim.Value != item.Value) ? item.Value : null;

                            _db.UserClaims.Insert(newUserClaim);
                        }
                        else
                        {
                            // An unknown claim id is skipped with a warning and does not fail the
                            // save.
                            string m = string.Format("SaveIdentityUser for User ID {0} the Claim ID: {1} not found, update discarded", theuser.Id, item.ClaimId);
                            if (HostLog.IsWarnEnabled()) HostLog.Warn(m);
                        }
                    }
                    // Update user
                    theuser.TimeStamp = timeStamp;
                    _db.Users.Update(theuser);
                    UpdateStorage();
                    autoClose.Commit();
                }
                catch (Exception ex)
                {
                    // Every failure, including the two TargetExceptions above, ends here before
                    // Commit and is rethrown as InvalidOperationException.
                    string m = string.Format("Save Identity of User ID {0} error: {1} {2}", userDto.UserId, ex.HResult, ex.Message);
                    if (HostLog.IsErrorEnabled()) HostLog.Error(m);
                    throw new InvalidOperationException(m, ex);
                }
            }

            // A successful save returns true.
            return true;
        }
        #endregion IAuthDataFactory implement
    }
}
