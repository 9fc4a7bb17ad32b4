/*
 * Holds claim type names. IsWfoUser looks up WfoUser, and VerifySecurityInfrastructureRoles reads
 * WebApiInfrastructureRole.
 */
namespace WebApiNancyExtensions
{
    public static class WebApiCustomClaimsType
    {

        public const string WfoUser = "wfo:wfo_user";

        public const string WfoIdSottoscrizione = "wfo:id_sottoscrizione";

        public const string WfoConnectionString = "wfo:connection_string";




        public const string WebApiUtenteApplicativo = "webapi:application_user";

        public const string WebApiIdDefaultAzienda = "webapi:id_default_azienda";

        public const string WebApiAuthScope = "webapi:authentication:scope";

        public const string WebApiConnectionString = "webapi:connection_string";

        /// <summary>
        /// VerifySecurityInfrastructureRoles splits this value on commas and trims each part, so
        /// "a, b" names two roles.
        /// </summary>
        public const string WebApiInfrastructureRole = "webapi:infrastructure:role"; // list, separated by comma

    }

}
