/*
 * Reads claims from a ClaimsPrincipal by claim type. GetClaim returns the value of the first
 * matching claim, and HasClaim and IsWfoUser build on it, treating a present, non-empty value as
 * true. A null principal gives null or false, while a null key throws.
 */
using System;

using System.Security.Claims;


namespace WebApiNancyExtensions
{


    public static class PrincipalExtensions
    {

        public static bool HasClaim(this ClaimsPrincipal principal, string key)
        {
            if (key == null)
            {
                throw new ArgumentNullException(nameof(key));
            }



            if (principal == null)
            {
                return false;
            }


            var val = principal.GetClaim(key);

            // A claim that is present but has an empty value counts as missing.
            return !string.IsNullOrEmpty(val);
        }




        public static bool IsWfoUser(this ClaimsPrincipal principal)
        {
            if (principal == null)
            {
                return false;
            }


            var key = WebApiCustomClaimsType.WfoUser;

            var val = principal.GetClaim(key);

            return !string.IsNullOrEmpty(val);
        }

        public static string GetClaim(this ClaimsPrincipal principal, string key)
        {
            if (key == null)
            {
                throw new ArgumentNullException(nameof(key));
            }



            if (principal == null)
            {
                return null;
            }

            // If several claims share the type, only the first one's value is returned.
            var c = principal.FindFirst(key);

            if (c != null)
            {
                return c.Value;
            }


            return null;
        }
    }



}
