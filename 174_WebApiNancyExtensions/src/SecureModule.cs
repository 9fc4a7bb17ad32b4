/*
 * Base class for Nancy modules that exposes the request's ClaimsPrincipal, taken from
 * Context.GetMSOwinUser, and whether it is authenticated.
 */
using System.Security.Claims;using System.Security.Principal;

using Nancy;using Nancy.Security;


namespace WebApiNancyExtensions
{
    public abstract class SecureModule : NancyModule
    {
        protected SecureModule()
        {

        }

  

        protected SecureModule(string modulePath) : base(modulePath)
        {
        }



        /// <summary>
        /// Fetched again on each access, so it reflects the current Context.
        /// </summary>
        protected ClaimsPrincipal Principal => Context.GetMSOwinUser();



     




        protected bool IsAuthenticated
        {
            get
            {
                if (Principal == null)
                {
                    return false;
                }

                var identity = Principal.Identity;

                // A principal without an identity counts as not authenticated.
                return identity != null && identity.IsAuthenticated;
            }
        }
    }
}
