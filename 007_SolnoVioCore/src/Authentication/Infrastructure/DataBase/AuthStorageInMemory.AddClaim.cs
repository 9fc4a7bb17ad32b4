/*
 * Adds a claim to the in-memory auth store from JSON text inside one _db transaction. It rejects
 * empty input or a missing Type, and throws if the Type or a nonzero Id is already taken.
 * Otherwise it assigns an ID when none is given, inserts the claim, persists storage and commits.
 */
using System;
using SolnoVio.Core.Authentication.Application.DataBase;
using WebApi.Shared;
using SolnoVio.Core.Authentication.Application.Security;
using System.Security.Cryptography;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        public Model.AuthClaim AddClaim(string claimDto)
        {
            if (string.IsNullOrEmpty(claimDto))
                throw new ArgumentNullException("claimDto");

            using (var transaction = _db.BeginTransaction())
            {
                var claim = Newtonsoft.Json.JsonConvert.DeserializeObject<Model.AuthClaim>(claimDto);
                if (string.IsNullOrEmpty(claim.Type))
                    throw new ArgumentNullException("authclaim.Type");

                // Type is checked before Id, so a claim clashing on both is reported with the
                // existing claim's ID for that Type.
                Model.AuthClaim existingClaim = _db.Claims.FindByType(claim.Type);
                if (existingClaim != null)
                    throw new InvalidOperationException(
                                    string.Format("Claim <{0}> already exist with ID: {1} ! ",
                                    claim.Type,
                                    existingClaim.Id));

                // Id 0 means no ID was supplied; for example, Id 5 is kept if no claim 5 exists,
                // while Id 0 gets GetNewID("Claims").
                if (claim.Id != 0)
                {
                    existingClaim = _db.Claims.FindById(claim.Id);
                    if (existingClaim != null)
                        throw new InvalidOperationException(
                                        string.Format("Claim <{0}> already exist with ID: {1} ! ",
                                        claim.Type,
                                        existingClaim.Id));
                }
                else
                    claim.Id = GetNewID("Claims");
                Model.AuthClaim c = _db.Claims.Insert(claim);
                // Storage is updated before Commit, and the method returns the object Insert gave
                // back.
                UpdateStorage();
                transaction.Commit();
                return c;
            }
        }
    }
}
