using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;

namespace SolnoVio.Core.Authentication.Infrastructure.DTO
{
    /// <summary>
    /// The claims of one user in every environment, as the configurators read and save them
    /// (user_id, timestamp, claims). The timestamp is the user's, for the optimistic check on save.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class UserClaimsHeadDTO
    {
        public UserClaimsHeadDTO()
        {
            Claims = new List<UserClaimsEnvDTO>();
        }

        public UserClaimsHeadDTO(IAuthDataFactory auth, User user, IList<UserClaims> userClaims) : this()
        {
            if (auth == null) throw new ArgumentNullException("auth");
            if (user == null) throw new ArgumentNullException("user");
            UserId = user.Id;
            TimeStamp = user.TimeStamp;
            foreach (var userClaim in userClaims ?? new List<UserClaims>())
            {
                // Id 0 stands for "every environment" and is no row of its own.
                var env = userClaim.EnvId == 0 ? null : auth.GetEnvironments(userClaim.EnvId).FirstOrDefault();
                var claim = auth.GetClaims(userClaim.ClaimId).FirstOrDefault(c => c.Id == userClaim.ClaimId);
                Claims.Add(new UserClaimsEnvDTO
                {
                    Id = userClaim.Id,
                    EnvId = userClaim.EnvId,
                    EnvDescription = env == null ? null : env.Description,
                    ClaimId = userClaim.ClaimId,
                    ClaimType = claim == null ? null : claim.Type,
                    Value = userClaim.Value ?? (claim == null ? null : claim.Value),
                    FromDefault = userClaim.Value == null
                });
            }
        }

        [JsonProperty("user_id")]
        public int UserId { get; set; }

        [JsonProperty("timestamp")]
        public DateTime TimeStamp { get; set; }

        [JsonProperty("claims")]
        public List<UserClaimsEnvDTO> Claims { get; set; }
    }

    /// <summary>One claim of the user in one environment.</summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class UserClaimsEnvDTO
    {
        [JsonProperty("id")]
        public int Id { get; set; }

        [JsonProperty("env_id")]
        public int EnvId { get; set; }

        [JsonProperty("env_desc")]
        public string EnvDescription { get; set; }

        [JsonProperty("claim_id")]
        public int ClaimId { get; set; }

        [JsonProperty("claim_type")]
        public string ClaimType { get; set; }

        [JsonProperty("claim_value")]
        public string Value { get; set; }

        [JsonProperty("from_default")]
        public bool FromDefault { get; set; }
    }
}
