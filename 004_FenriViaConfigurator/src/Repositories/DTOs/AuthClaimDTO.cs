/*
 * Claim record with its type and default value; IsWFO tells whether the type is a wfo claim.
 */
namespace FenriVia.Configurator.Repositories.DTOs
{
    using System;

    internal class AuthClaimDTO : BaseAuthDTO, IAuthClaimDTO
    {
        public string type { get; set; }

        public string default_value { get; set; }

        internal bool IsWFO
        {
            // Example: "WFO_x" matches; a null type gives false.
            get { return this.type != null && this.type.StartsWith("wfo", StringComparison.OrdinalIgnoreCase); }
        }

        public override string ToString()
        {
            return string.Format("{0}, Type: {1}", base.ToString(), this.type);
        }
    }
}
