/*
 * Adds Nancy Before hooks that stop a request: 401 when the authentication manager from the
 * context has no authenticated user, 403 when the user's claims fail a caller's predicate or the
 * infrastructure-role claim names none of the allowed roles. The claim and role methods register
 * the authentication hook first, so in Nancy's pipeline order it runs before their own check. A
 * hook returning null lets the request go on.
 */
using System;

using System.Linq;

using System.Security.Claims;


using Nancy;

using Nancy.Security;



namespace WebApiNancyExtensions
{
    public static class NancyModuleExtensions
    {


        public static void RequiresMSOwinAuthenticationAsync(this INancyModule module)
        {
            module.Before += async (ctx, ctk) =>
            {
                await System.Threading.Tasks.Task.Yield();

                var authManager = ctx.GetAuthenticationManager();


                if (authManager == null || authManager.User == null || authManager.User.Identity == null || !authManager.User.Identity.IsAuthenticated)
                {


                    return HttpStatusCode.Unauthorized; // 401
                }

                return null;

            };
        }


        public static void RequiresSecurityClaimsAsync(this INancyModule module, Func<Claim[], bool> isValid)
        {

            // Registered before the claim hook, so a request with no authenticated user gets 401
            // before the predicate can answer 403.
            RequiresMSOwinAuthenticationAsync(module);


            module.Before += async (ctx, ctk) =>
           {
               await System.Threading.Tasks.Task.Yield();

               var authManager = ctx.GetAuthenticationManager();
        

               // With no manager or user, the predicate gets an empty array rather than null.
               Claim[] claims = authManager?.User?.Claims.ToArray() ?? new Claim[0];

               if (isValid(claims))
               {
                   return null;
               }

               return HttpStatusCode.Forbidden; //403
           };


        }

        public static void RequiresSecurityInfrastructureRolesAsync(this INancyModule module, params string[] validroles)
        {

            RequiresMSOwinAuthenticationAsync(module);


            module.Before += async (ctx, ctk) =>
            {
                await System.Threading.Tasks.Task.Yield();


               

                // The roles are read from module.Context when the hook runs, not when it is
                // registered.
                if (!module.VerifySecurityInfrastructureRoles(validroles))
                {
                    return HttpStatusCode.Forbidden;
                }

                return null;
            };


     

        }


        public static bool VerifySecurityInfrastructureRoles(this INancyModule module, string[] validroles)
        {
            var ret = false;

            var claimsManager = module.Context.GetAuthenticationManager();


            var claims = claimsManager?.User?.Claims ?? new Claim[] { };

            // Only the first claim of the role type counts, and its type is matched ignoring case.
            var domainrolesclaims = claims.FirstOrDefault(cl => cl.Type.Equals(WebApiCustomClaimsType.WebApiInfrastructureRole, StringComparison.InvariantCultureIgnoreCase));

            if (domainrolesclaims == null)
            {
                return ret;
            }



            // Example: a claim value "Admin, Ops" with validroles {"ops"} splits into "Admin" and
            // " Ops", and " Ops" trimmed equals "ops" ignoring case, so the result is true. An
            // empty validroles always gives false.
            ret = (from role in domainrolesclaims.Value.Split(',') let standardroles = validroles from vr in standardroles where vr.Trim().Equals(role.Trim(), StringComparison.InvariantCultureIgnoreCase) select vr).Any();


            return ret;

        }

    }





}
