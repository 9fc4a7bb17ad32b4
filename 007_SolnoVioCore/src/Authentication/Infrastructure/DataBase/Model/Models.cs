using System;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase.Model
{
    /// <summary>
    /// An account of the web API. The JSON names are those the configurators send (id, name,
    /// password_hash, password_salt, enable_duo, timestamp); password_hash is compared as it is
    /// stored when the user signs in.
    /// </summary>
    [DataContract(Name = "User", Namespace = "")]
    [JsonObject(MemberSerialization.OptIn)]
    public class User
    {
        [DataMember(Name = "id", Order = 0)]
        [JsonProperty("id")]
        public int Id { get; set; }

        [DataMember(Name = "name", Order = 1)]
        [JsonProperty("name")]
        public string Name { get; set; }

        [DataMember(Name = "password_hash", Order = 2)]
        [JsonProperty("password_hash")]
        public string PasswordHash { get; set; }

        [DataMember(Name = "password_salt", Order = 3)]
        [JsonProperty("password_salt")]
        public string PasswordSalt { get; set; }

        [DataMember(Name = "enable_duo", Order = 4)]
        [JsonProperty("enable_duo")]
        public bool EnableDUO { get; set; }

        [DataMember(Name = "timestamp", Order = 5)]
        [JsonProperty("timestamp")]
        public DateTime TimeStamp { get; set; }

        // Fields of the sample accounts of the in-memory demo data (AuthStorageInMemory.DemoData.cs); they are
        // not part of the JSON of the API.
        public int UserId { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string Email { get; set; }
        public string Address { get; set; }
        public string City { get; set; }
        public string State { get; set; }
        public string Zip { get; set; }
        public string Country { get; set; }
        public string Company { get; set; }
        public string Year { get; set; }
        public int Logins { get; set; }
        public bool Verified { get; set; }

        public string ToJson()
        {
            return JsonConvert.SerializeObject(this);
        }
    }

    public enum ClaimValueType
    {
        String,
        MultiString,
        Integer,
        DateTime,
        DotNumber,
        MoneyNumber,
        Bool
    }

    /// <summary>A claim type with its default value (JSON: id, type, default_value, timestamp).</summary>
    [DataContract(Name = "AuthClaim", Namespace = "")]
    [JsonObject(MemberSerialization.OptIn)]
    public class AuthClaim
    {
        [DataMember(Name = "id", Order = 0)]
        [JsonProperty("id")]
        public int Id { get; set; }

        [DataMember(Name = "type", Order = 1)]
        [JsonProperty("type")]
        public string Type { get; set; }

        [DataMember(Name = "default_value", Order = 2)]
        [JsonProperty("default_value")]
        public string Value { get; set; }

        [DataMember(Name = "timestamp", Order = 3)]
        [JsonProperty("timestamp")]
        public DateTime TimeStamp { get; set; }

        // Used by the in-memory demo data only.
        public bool Mandatory { get; set; }
        public ClaimValueType ValueType { get; set; }

        public string ToJson()
        {
            return JsonConvert.SerializeObject(this);
        }
    }

    /// <summary>
    /// An execution environment (a company database) reached through its scope. Environment 1 is
    /// the internal administration environment.
    /// </summary>
    [DataContract(Name = "AuthEnv", Namespace = "")]
    [JsonObject(MemberSerialization.OptIn)]
    public class AuthEnv
    {
        [DataMember(Name = "id", Order = 0)]
        [JsonProperty("id")]
        public int Id { get; set; }

        [DataMember(Name = "scope", Order = 1)]
        [JsonProperty("scope")]
        public string Scope { get; set; }

        [DataMember(Name = "description", Order = 2)]
        [JsonProperty("description")]
        public string Description { get; set; }

        [DataMember(Name = "connectionstring", Order = 3)]
        [JsonProperty("connectionstring")]
        public string ConnectionString { get; set; }

        [DataMember(Name = "provider", Order = 4)]
        [JsonProperty("provider")]
        public string Provider { get; set; }

        [DataMember(Name = "databasename", Order = 5)]
        [JsonProperty("databasename")]
        public string DatabaseName { get; set; }

        [DataMember(Name = "belinesactivationdate", Order = 6)]
        [JsonProperty("belinesactivationdate")]
        public DateTime? BELinesActivationDate { get; set; }

        [DataMember(Name = "belinesactivationactive", Order = 7)]
        [JsonProperty("belinesactivationactive")]
        public bool BELinesActivationActive { get; set; }

        [DataMember(Name = "istest", Order = 8)]
        [JsonProperty("istest")]
        public bool IsTest { get; set; }

        [DataMember(Name = "isproduction", Order = 9)]
        [JsonProperty("isproduction")]
        public bool IsProduction { get; set; }

        [DataMember(Name = "timestamp", Order = 10)]
        [JsonProperty("timestamp")]
        public DateTime TimeStamp { get; set; }

        /// <summary>Set by a delete; the storage drops the environment when it saves.</summary>
        public bool MarkToRemoved { get; set; }

        // Used by the in-memory demo data only.
        public string Module { get; set; }
        public int FunctionTime { get; set; }

        public string ToJson()
        {
            return JsonConvert.SerializeObject(this);
        }
    }

    /// <summary>
    /// The value of one claim for one user in one environment (EnvId 0: every environment); a null
    /// Value means the claim's default value.
    /// </summary>
    [DataContract(Name = "UserClaims", Namespace = "")]
    [JsonObject(MemberSerialization.OptIn)]
    public class UserClaims
    {
        [DataMember(Name = "id", Order = 0)]
        [JsonProperty("id")]
        public int Id { get; set; }

        [DataMember(Name = "user_id", Order = 1)]
        [JsonProperty("user_id")]
        public int UserId { get; set; }

        [DataMember(Name = "env_id", Order = 2)]
        [JsonProperty("env_id")]
        public int EnvId { get; set; }

        [DataMember(Name = "claim_id", Order = 3)]
        [JsonProperty("claim_id")]
        public int ClaimId { get; set; }

        [DataMember(Name = "value", Order = 4)]
        [JsonProperty("value")]
        public string Value { get; set; }

        [DataMember(Name = "timestamp", Order = 5)]
        [JsonProperty("timestamp")]
        public DateTime TimeStamp { get; set; }
    }

    /// <summary>Result of the connection test of an environment.</summary>
    [DataContract(Name = "AuthEnvTestConnection", Namespace = "")]
    [JsonObject(MemberSerialization.OptIn)]
    public class AuthEnvTestConnection
    {
        [DataMember(Name = "retval", Order = 0)]
        [JsonProperty("retval")]
        public bool RetVal { get; set; }

        [DataMember(Name = "error", Order = 1)]
        [JsonProperty("error")]
        public string Error { get; set; }

        public string ToJson()
        {
            return JsonConvert.SerializeObject(this);
        }
    }

    public enum TypeOfStorage
    {
        File
    }
}
