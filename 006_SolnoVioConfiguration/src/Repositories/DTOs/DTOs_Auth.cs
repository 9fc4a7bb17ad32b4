/*
 * Declares the data shapes for users, claim types, environments and per-environment claim values.
 * Every shape except the per-user claims container extends the base contract with an integer id.
 */
using System;
using System.Collections.Generic;

namespace FenriVia.Configurator.Repositories.DTOs
{
    public interface IAuthDTO
    {
        int id { get; set; }
    }

    // user DTO
    public interface IAuthUserDTO : IAuthDTO
    {
        string name { get; set; }
        string password_hash { get; set; }
        string password_salt { get; set; }
        bool enable_duo { get; set; }
        DateTime timestamp { get; set; }
    }

    // claim-type DTO
    public interface IAuthClaimDTO : IAuthDTO
    {
        string type { get; set; }
        string default_value { get; set; }
    }

    // envs DTO
    public interface IAuthEnvDTO : IAuthDTO
    {
        string description { get; set; }
        string scope { get; set; }
        bool isproduction { get; set; }
        string connectionstring { get; set; }
    }

    // join user_claims e envs
    public interface IAuthClaimsEnvsDTO : IAuthDTO
    {
        int env_id { get; set; }
        string env_desc { get; set; }
        int claim_id { get; set; }
        string claim_type { get; set; }
        string claim_value { get; set; }
        bool from_default { get; set; }
    }

    /// <summary>
    /// It does not extend IAuthDTO, so it carries user_id instead of id.
    /// </summary>
    public interface IAuthUserClaimsEnvsDTO
    {
        int user_id { get; set; }
        DateTime timestamp { get; set; }
        /// <summary>
        /// Items are the concrete AuthClaimsEnvsDTO class, not the IAuthClaimsEnvsDTO interface.
        /// </summary>
        List<AuthClaimsEnvsDTO> claims { get; set; }
    }
}
