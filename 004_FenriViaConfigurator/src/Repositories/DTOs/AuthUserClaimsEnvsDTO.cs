/*
 * A user id with a timestamp and the list of claim and environment rows for that user.
 */
namespace FenriVia.Configurator.Repositories.DTOs
{
    using System;
    using System.Collections.Generic;

    public class AuthUserClaimsEnvsDTO : IAuthUserClaimsEnvsDTO
    {
        public int user_id { get; set; }

        public DateTime timestamp { get; set; }


        public List<AuthClaimsEnvsDTO> claims { get; set; }
    }
}
