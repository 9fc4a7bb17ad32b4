/*
 * Applies a partial JSON update to a stored claim inside one transaction. It parses the payload,
 * loads the claim by its "id", and rejects a supplied "type" that is blank or already used by
 * another claim. It then overlays the supplied properties onto the claim's own JSON, stamps the
 * time, saves, persists storage and commits.
 */
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using SolnoVio.Core.Authentication.Infrastructure.Security;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Simple.Data;
using System;
using System.Collections.Generic;
using System.Linq;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        public AuthClaim UpdateClaim(string claimDto)
		{
			if (String.IsNullOrEmpty(claimDto))
				throw new ArgumentNullException("claimDto");

			using (var transaction = _db.BeginTransaction())
			{
                var jclaim = JObject.Parse(claimDto);

                int Id = jclaim.Value<int>("id");
                AuthClaim c = _db.Claims.FindById(Id);

                if (c == null)
                    throw new KeyNotFoundException(string.Format("Claim with ID: {0} not found ! ", Id));

                if (jclaim["type"] != null)
                {
                    var Type = jclaim["type"].ToString();

                    if (String.IsNullOrEmpty(Type.Trim()))
                        throw new InvalidOperationException(string.Format("Update Claims {0} new value of Type is Null or Empty !", Id));

                    // The other claim's own Id is excluded, so resending a claim's current type
                    // passes.
                    if (_db.Claims.FindAll(_db.Claims.Id != Id && _db.Claims.Type == Type).ToList().Count != 0)
                        throw new InvalidOperationException(string.Format("Update Claims {0} new value of Type: {1} already exist !", Id, Type));
                }

                var json = JObject.Parse(c.ToJson());

                // Only the properties sent are replaced. For example, {"id":3,"type":"x"} changes
                // type and keeps every other stored value.
                foreach (JProperty jitem in jclaim.Properties())
                {
                    json[jitem.Name] = jitem.Value;
                }

                c = json.ToObject<AuthClaim>();
                c.TimeStamp = DateTime.UtcNow;

                int i = _db.Claims.Update(c);

                UpdateStorage();

                transaction.Commit();

                // Returns null when Update reports no affected rows.
                return ((i > 0) ? c : null);
			}	
		}
    }
}
