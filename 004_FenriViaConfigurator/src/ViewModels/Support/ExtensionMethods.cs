/*
 * Extension methods that read and edit the claims held by a UserClaimsModelForEnv, a collection of
 * AuthClaimsEnvsModel tied to one EnvId. Lookups first check the environment's own claim and then
 * fall back to the matching claim in allEnvsClaims. A FromDefault flag redirects to the value of
 * the AuthClaimModel that has the same Id. The setters remove the environment's claim when the new
 * value equals what would be inherited, so that the environment keeps inheriting. Every lookup
 * uses SingleOrDefault or Single, so each collection must hold at most one claim per ClaimId,
 * otherwise these calls throw InvalidOperationException. Claims 10 and 9 make up the authorization
 * pair, claims 4 and 3 hold the company and user ids, and claim 9 carries the role string.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using FenriVia.Configurator.Models;

namespace FenriVia.Configurator.ViewModels.Support
{
    internal static class ExtensionMethods
    {
        /// <summary>
        /// Checks only that claims 10 and 9 are present, never their values. If the environment has
        /// both, the result is true. If either is missing and checkForAllEnv is false, the result
        /// is false. Otherwise each missing claim is looked up in allEnvsClaims. For example, an
        /// environment with only claim 10 and an all-environments set holding claim 9 gives true
        /// when checkForAllEnv is true.
        /// </summary>
        public static bool IsAllowedForEnv(this UserClaimsModelForEnv model, bool checkForAllEnv, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");

            var claim = model.SingleOrDefault(x => x.ClaimId == 10);
            var role = model.SingleOrDefault(x => x.ClaimId == 9);

            if ((claim == null || role == null) && !checkForAllEnv) return false;

            if (claim == null) claim = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 10);
            if (role == null) role = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 9);

            return claim != null && role != null;
        }

        public static void RemoveAuthorization(this UserClaimsModelForEnv model, bool allEnv, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");

            // The matches are copied into a list first, because removing from the collection while
            // enumerating it would throw.
            IList<AuthClaimsEnvsModel> claims = model.Where(x => x.ClaimId == 10 || x.ClaimId == 9).ToList();
            foreach (var claim in claims) model.Remove(claim);

            // Only when allEnv is true are the shared all-environments claims 10 and 9 removed as
            // well.
            if (!allEnv) return;

            IList<AuthClaimsEnvsModel> allEnvsClaimsToRemove = allEnvsClaims.Where(x => x.ClaimId == 10 || x.ClaimId == 9).ToList();
            foreach (var @as in allEnvsClaimsToRemove) allEnvsClaims.Remove(@as);
        }

        /// <summary>
        /// Creates claims 10 and 9 on this environment if they are missing, then sets claim 10 to
        /// "true" and claim 9 to the role. An empty or null role throws before anything changes.
        /// </summary>
        public static void AddAuthorization(this UserClaimsModelForEnv model, string role)
        {
            if (String.IsNullOrEmpty(role)) throw new ArgumentNullException("role");

            var claim = model.SingleOrDefault(x => x.ClaimId == 10);
            if (claim == null)
            {
                claim = new AuthClaimsEnvsModel {ClaimId = 10, EnvId = model.EnvId};
                model.Add(claim);
            }
            claim.ClaimValue = "true";

            var claimRole = model.SingleOrDefault(x => x.ClaimId == 9);
            if (claimRole == null)
            {
                claimRole = new AuthClaimsEnvsModel {ClaimId = 9, EnvId = model.EnvId};
                model.Add(claimRole);
            }
            claimRole.ClaimValue = role;
        }

        /// <summary>
        /// Resolution order: a non-empty environment value, then the default AuthClaimModel with Id
        /// 4 when the environment claim is FromDefault, then the same two checks on the
        /// all-environments claim, and null otherwise. An environment claim that is empty and not
        /// FromDefault falls through to the all-environments claim. Single throws if no default
        /// model with Id 4 exists when one is needed.
        /// </summary>
        public static string GetIdCompany(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null) throw new ArgumentNullException("claims");
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");

            var claim = model.SingleOrDefault(x => x.ClaimId == 4);
            if (claim != null)
            {
                if (!String.IsNullOrEmpty(claim.ClaimValue)) return claim.ClaimValue;
                if (claim.FromDefault)
                {
                    var claimModel = claims.Single(x => x.Id == 4);
                    return claimModel.Value;
                }
            }

            // Proseguo a guardare sugli altri env..
            claim = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 4);
            if (claim == null) return null;
            if (!String.IsNullOrEmpty(claim.ClaimValue)) return claim.ClaimValue;
            if (claim.FromDefault)
            {
                var claimModel = claims.Single(x => x.Id == 4);
                return claimModel.Value;
            }
            return null;
        }

        public static void SetIdCompany(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims, string idCompany, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null) throw new ArgumentNullException("claims");
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");
            var claim = model.SingleOrDefault(x => x.ClaimId == 4);
            // An empty value removes the environment's own claim, so GetIdCompany falls back to
            // the all-environments claim.
            if (String.IsNullOrEmpty(idCompany))
            {
                // Cerco di impostare il valore vuoto:
                if (claim == null) return; // Non avevo valori in questo ENV
                model.Remove(claim);
                return;
            }
            // Avevo qualche valore in questo ENV
            if (claim == null)
            {
                claim = new AuthClaimsEnvsModel {ClaimId = 4, EnvId = model.EnvId, ClaimValue = idCompany};
                // A new claim is added without comparing it to the inherited value, so the value
                // stays set locally even if it matches.
                model.Add(claim);
                return;
            }

            // Cerco di mettere il valore X sapendo che ce n'era uno specificato ma non so se lo devo lasciare specificato o meno..
            // Vedo se su AllEnv per caso c'era qualcosa
            var claimAlyEnv = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 4);
            if (claimAlyEnv == null)
            {
                claim.ClaimValue = idCompany;
                return;
            }

            // The comparison ignores case and targets the value that would be inherited. For
            // example, with an all-environments claim 4 of "C01", setting "c01" removes the local
            // claim, and GetIdCompany then returns "C01".
            if (!claimAlyEnv.FromDefault)
            {
                if (idCompany.Equals(claimAlyEnv.ClaimValue, StringComparison.InvariantCultureIgnoreCase))
                {
                    // Devo prendere il valore di default del claim di AlyanteEnv
                    model.Remove(claim);
                    return;
                }
                // Devo impostare il valore X
                claim.ClaimValue = idCompany;
                return;
            }

            // When the all-environments claim is FromDefault, the inherited value is the default
            // model's value, so the comparison uses that value instead.
            var claimModel = claims.Single(x => x.Id == 4);
            if (idCompany.Equals(claimModel.Value, StringComparison.InvariantCultureIgnoreCase))
            {
                // Devo prendere il valore di default del claim di AlyanteEnv
                model.Remove(claim);
                return;
            }


            // Devo impostare il valore X
            claim.ClaimValue = idCompany;
        }

        /// <summary>
        /// True when the environment has no usable claim 4 but allEnvsClaims has one, as decided by
        /// IsInheritedValue.
        /// </summary>
        public static bool IsIdCompanyInherited(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null) throw new ArgumentNullException("claims");
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");

            return IsInheritedValue(model, claims, 4, allEnvsClaims);
        }

        public static string GetIdCompanyInheritedText(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null) throw new ArgumentNullException("claims");
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");
            return GetInheritedText(model, claims, 4, allEnvsClaims);
        }

        /// <summary>
        /// Mirrors GetIdCompany for claim 3, with the same fallback order and the same null result
        /// when nothing resolves.
        /// </summary>
        public static string GetIdUser(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null) throw new ArgumentNullException("claims");
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");

            var claim = model.SingleOrDefault(x => x.ClaimId == 3);
            if (claim != null)
            {
                if (!String.IsNullOrEmpty(claim.ClaimValue)) return claim.ClaimValue;
                if (claim.FromDefault)
                {
                    var claimModel = claims.Single(x => x.Id == 3);
                    return claimModel.Value;
                }
            }

            // Proseguo a guardare sugli altri env..
            claim = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 3);
            if (claim == null) return null;
            if (!String.IsNullOrEmpty(claim.ClaimValue)) return claim.ClaimValue;
            if (claim.FromDefault)
            {
                var claimModel = claims.Single(x => x.Id == 3);
                return claimModel.Value;
            }
            return null;
        }

        /// <summary>
        /// Mirrors SetIdCompany for claim 3: an empty value removes the local claim, a value equal
        /// to the inherited one (ignoring case) removes it, and any other value is stored locally.
        /// </summary>
        public static void SetIdUser(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims, string idUser, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null) throw new ArgumentNullException("claims");
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");
             
            var claim = model.SingleOrDefault(x => x.ClaimId == 3);
            if (String.IsNullOrEmpty(idUser))
            {
                // Cerco di impostare il valore vuoto:
                if (claim == null) return; // Non avevo valori in questo ENV
                model.Remove(claim);
                return;
            }
            // Avevo qualche valore in questo ENV
            if (claim == null)
            {
                claim = new AuthClaimsEnvsModel {ClaimId = 3, EnvId = model.EnvId, ClaimValue = idUser};
                model.Add(claim);
                return;
            }

            // Cerco di mettere il valore X sapendo che ce n'era uno specificato ma non so se lo devo lasciare specificato o meno..
            // Vedo se su AllEnv per caso c'era qualcosa
            var claimAlyEnv = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 3);
            if (claimAlyEnv == null)
            {
                claim.ClaimValue = idUser;
                return;
            }

            if (!claimAlyEnv.FromDefault)
            {
                if (idUser.Equals(claimAlyEnv.ClaimValue, StringComparison.InvariantCultureIgnoreCase))
                {
                    // Devo prendere il valore di default del claim di AlyanteEnv
                    model.Remove(claim);
                    return;
                }
                // Devo impostare il valore X
                claim.ClaimValue = idUser;
                return;
            }

            var claimModel = claims.Single(x => x.Id == 3);
            if (idUser.Equals(claimModel.Value, StringComparison.InvariantCultureIgnoreCase))
            {
                // Devo prendere il valore di default del claim di AlyanteEnv
                model.Remove(claim);
                return;
            }
             

            // Devo impostare il valore X
            claim.ClaimValue = idUser;
        }

        public static bool IsIdUserInherited(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null) throw new ArgumentNullException("claims");
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");

            return IsInheritedValue(model, claims, 3, allEnvsClaims);
        }
        
        public static string GetIdUserInheritedText(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null) throw new ArgumentNullException("claims");
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");
            return GetInheritedText(model, claims, 3, allEnvsClaims);
        }

        /// <summary>
        /// The environment's claim 9 value is returned as it is, even when empty. Only when no
        /// claim 9 exists anywhere does the role fall back to "admin".
        /// </summary>
        public static string GetActualRole(this UserClaimsModelForEnv model, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");

            var claim = model.SingleOrDefault(x => x.ClaimId == 9);
            if (claim != null) return claim.ClaimValue;
             
            // Proseguo a guardare sugli altri env..
            claim = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 9);
            if (claim != null) return claim.ClaimValue;
            return "admin";
        }

        /// <summary>
        /// Writes claim 9 on this environment only, updating the existing claim or adding a new one
        /// with the environment's EnvId. allEnvsClaims is checked only for null and is never
        /// modified.
        /// </summary>
        public static void SetRole(this UserClaimsModelForEnv model, string role, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (String.IsNullOrEmpty("role")) throw new ArgumentNullException("role");
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");
             
            var claim = model.SingleOrDefault(x => x.ClaimId == 9);
            if (claim != null)
            {
                claim.ClaimValue = role;
                return;
            }
            claim = new AuthClaimsEnvsModel {ClaimId = 9, EnvId = model.EnvId, ClaimValue = role};
            model.Add(claim);
        }


        private static bool IsInheritedValue(UserClaimsModelForEnv model, IList<AuthClaimModel> claims, int claimId, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");

            var claim = model.SingleOrDefault(x => x.ClaimId == claimId);
            // A local claim counts as set when it has a value or is FromDefault. An empty,
            // non-default local claim is treated as absent.
            if (claim != null && (!String.IsNullOrEmpty(claim.ClaimValue) || claim.FromDefault)) return false;

            // Proseguo a guardare sugli altri env..
            claim = allEnvsClaims.SingleOrDefault(x => x.ClaimId == claimId);
            // Only the presence of the all-environments claim matters here, not its value.
            if (claim == null) return false;
            return true;
        }

        /// <summary>
        /// Uses the same local check as IsInheritedValue, but returns the fixed label only when the
        /// all-environments claim is FromDefault or has a non-empty value. An all-environments
        /// claim that is empty and not FromDefault therefore counts as inherited yet has no text.
        /// </summary>
        private static string GetInheritedText(UserClaimsModelForEnv model, IList<AuthClaimModel> claims, int claimId, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");

            var claim = model.SingleOrDefault(x => x.ClaimId == claimId);
            if (claim != null && (!String.IsNullOrEmpty(claim.ClaimValue) || claim.FromDefault)) return null;

            // Proseguo a guardare sugli altri env..
            claim = allEnvsClaims.SingleOrDefault(x => x.ClaimId == claimId);
            if (claim == null) return null;
            if (claim.FromDefault)
            {
                var claimModel = claims.Single(x => x.Id == claimId);
                return "Valore specificato per tutti gli ambienti";
            }
            if (!String.IsNullOrEmpty(claim.ClaimValue))
            {
                return "Valore specificato per tutti gli ambienti";
            }
            return null;
        }
    }
}
