/*
 * Flat row that links one claim to one environment, including the claim's value and whether it
 * comes from the default.
 */
namespace FenriVia.Configurator.Repositories.DTOs
{
    public class AuthClaimsEnvsDTO : BaseAuthDTO, IAuthClaimsEnvsDTO
    {
        public int env_id { get; set; }

        public string env_desc { get; set; }

        public int claim_id { get; set; }

        public string claim_type { get; set; }

        public string claim_value { get; set; }

        public bool from_default { get; set; }
    }
}
