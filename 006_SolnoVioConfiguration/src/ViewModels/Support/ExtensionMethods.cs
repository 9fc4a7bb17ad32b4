/*
 * Extension methods that read and edit the claim entries of one environment's user claim
 * collection, where each entry may override a matching entry in a shared all-environments
 * collection, and either entry may instead point at a default in a claim list through FromDefault.
 * Getters look first at the environment's own entry, then at the all-environments entry, then at
 * that default. Setters add, overwrite or remove the environment's entry, and drop it when the new
 * value equals the value that would otherwise be inherited. Claims are matched by ClaimId: 9 holds
 * the role, 10 is set to "true" alongside it by AddAuthorization, and 4 and 3 back the company and
 * user id methods. Lookups use SingleOrDefault, so a collection holding two entries with the same
 * ClaimId makes these methods throw InvalidOperationException.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Runtime.CompilerServices;
using SolnoVio.Configuration.Models;

namespace SolnoVio.Configuration.ViewModels.Support
{
    internal static class ExtensionMethods
    {
        /// <summary>
        /// Returns true only when claims 10 and 9 can both be found, either in this environment or,
        /// when checkForAllEnv is set, filled in from the all-environments collection. Example: the
        /// model holds only claim 10 and allEnvsClaims holds claim 9; with checkForAllEnv true the
        /// result is true, with false it is false.
        /// </summary>
        public static bool IsAllowedForEnv(this UserClaimsModelForEnv model, bool checkForAllEnv, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            AuthClaimsEnvsModel user = model.SingleOrDefault(x => x.ClaimId == 10);
            AuthClaimsEnvsModel role = model.SingleOrDefault(x => x.ClaimId == 9);
            // Entered when both claims are local, or when the all-environments fallback is allowed
            // and at least one is missing; without the fallback a partial local pair fails at
            // once.
            if (((user != null) && (role != null)) || (checkForAllEnv && ((user == null) || (role == null))))
            {
                // Only the missing claim is taken from the shared collection, so a local entry
                // always wins over the shared one.
                if (user == null)
                {
                    user = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 10);
                }
                if (role == null)
                {
                    role = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 9);
                }
                if ((user != null) && (role != null))
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Removes claims 10 and 9 from this environment and, when allEnv is true, from the shared
        /// collection as well, which affects every environment that inherits them.
        /// </summary>
        public static void RemoveAuthorization(this UserClaimsModelForEnv model, bool allEnv, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            // The matches are copied with ToList first, so removing them does not change the
            // sequence being enumerated.
            foreach (AuthClaimsEnvsModel envsModel in (from x in model
                where (x.ClaimId == 10) || (x.ClaimId == 9)
                select x into o
                select o).ToList<AuthClaimsEnvsModel>())
            {
                model.Remove(envsModel);
            }
            if (allEnv)
            {
                foreach (AuthClaimsEnvsModel envsModel in (from x in allEnvsClaims
                    where (x.ClaimId == 10) || (x.ClaimId == 9)
                    select x into o
                    select o).ToList<AuthClaimsEnvsModel>())
                {
                    allEnvsClaims.Remove(envsModel);
                }
            }
        }

        /// <summary>
        /// After this call the model holds claim 10 with value "true" and claim 9 with the given
        /// role, so IsAllowedForEnv returns true for it without any fallback. Existing entries are
        /// updated in place rather than duplicated.
        /// </summary>
        public static void AddAuthorization(this UserClaimsModelForEnv model, string role)
        {
            if (string.IsNullOrEmpty(role))
            {
                throw new ArgumentNullException("role");
            }
            // New entries take the model's EnvId so they belong to this environment.
            AuthClaimsEnvsModel envsModel = model.SingleOrDefault(x => x.ClaimId == 10);
            if (envsModel == null)
            {
                envsModel = new AuthClaimsEnvsModel
                {
                    ClaimId = 10,
                    EnvId = model.EnvId
                };
                model.Add(envsModel);
            }
            envsModel.ClaimValue = "true";
            envsModel = model.SingleOrDefault(x => x.ClaimId == 9);
            if (envsModel == null)
            {
                envsModel = new AuthClaimsEnvsModel
                {
                    ClaimId = 9,
                    EnvId = model.EnvId
                };
                model.Add(envsModel);
            }
            envsModel.ClaimValue = role;
        }

        /// <summary>
        /// Resolves the company id through four steps: a non-empty local value, then the default
        /// from claims if the local entry is FromDefault, then the same two checks on the shared
        /// entry, then null.
        /// </summary>
        public static string GetIdCompany(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims,
            ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null)
            {
                throw new ArgumentNullException("claims");
            }
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            AuthClaimsEnvsModel envModel = model.SingleOrDefault(x => x.ClaimId == 4);
            if (envModel != null)
            {
                if (!string.IsNullOrEmpty(envModel.ClaimValue))
                {
                    return envModel.ClaimValue;
                }
                // A FromDefault entry returns the claim list's value for id 4; Single throws if
                // claims does not hold exactly one such entry.
                if (envModel.FromDefault)
                {
                    return claims.Single(x => x.Id == 4).Value;
                }
            }
            // Also reached when the local entry exists but is empty and not FromDefault, so such
            // an entry is treated as absent.
            envModel = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 4);
            if (envModel != null)
            {
                if (!string.IsNullOrEmpty(envModel.ClaimValue))
                {
                    return envModel.ClaimValue;
                }
                if (envModel.FromDefault)
                {
                    return claims.Single(x => x.Id == 4).Value;
                }
            }
            return null;
        }

        /// <summary>
        /// Stores the company id as a local override. An empty idCompany removes the override so
        /// the value is inherited again.
        /// </summary>
        public static void SetIdCompany(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims, string idCompany, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null)
            {
                throw new ArgumentNullException("claims");
            }
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            AuthClaimsEnvsModel authClaimsEnvsModel = model.SingleOrDefault(x => x.ClaimId == 4);
            if (string.IsNullOrEmpty(idCompany))
            {
                if (authClaimsEnvsModel != null)
                {
                    model.Remove(authClaimsEnvsModel);
                }
            }
            else if (authClaimsEnvsModel == null)
            {
                // A new entry is added even if its value equals the inherited one; the equality
                // check below applies only when an entry already exists.
                authClaimsEnvsModel = new AuthClaimsEnvsModel
                {
                    ClaimId = 4,
                    EnvId = model.EnvId,
                    ClaimValue = idCompany
                };
                model.Add(authClaimsEnvsModel);
            }
            else
            {
                // With no shared entry there is nothing to inherit, so the value is just stored.
                AuthClaimsEnvsModel currentAllEnvModel = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 4);
                if (currentAllEnvModel == null)
                {
                    authClaimsEnvsModel.ClaimValue = idCompany;
                }
                else if (!currentAllEnvModel.FromDefault)
                {
                    // When the new value matches the shared value, ignoring case, the local entry
                    // is removed so the environment follows the shared value. Example: shared
                    // "ACME", input "acme" removes the local entry.
                    if (idCompany.Equals(currentAllEnvModel.ClaimValue, StringComparison.InvariantCultureIgnoreCase))
                    {
                        model.Remove(authClaimsEnvsModel);
                    }
                    else
                    {
                        authClaimsEnvsModel.ClaimValue = idCompany;
                    }
                }
                else
                {
                    // A FromDefault shared entry is compared against the default value from claims
                    // instead of its own ClaimValue.
                    AuthClaimModel authClaimModel = claims.Single(x => x.Id == 4);
                    if (idCompany.Equals(authClaimModel.Value, StringComparison.InvariantCultureIgnoreCase))
                    {
                        model.Remove(authClaimsEnvsModel);
                    }
                    else
                    {
                        authClaimsEnvsModel.ClaimValue = idCompany;
                    }
                }
            }
        }

        /// <summary>
        /// True when the company id shown for this environment comes from the shared collection,
        /// not from a local entry.
        /// </summary>
        public static bool IsIdCompanyInherited(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims,
            ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null)
            {
                throw new ArgumentNullException("claims");
            }
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }

            return IsInheritedValue(model, claims, 4, allEnvsClaims);
        }

        /// <summary>
        /// Returns the fixed all-environments message when the company id is inherited, otherwise
        /// null.
        /// </summary>
        public static string GetIdCompanyInheritedText(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null)
            {
                throw new ArgumentNullException("claims");
            }
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            return GetInheritedText(model, claims, 4, allEnvsClaims);
        }

        /// <summary>
        /// Same resolution order as GetIdCompany, applied to claim 3.
        /// </summary>
        public static string GetIdUser(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims,
            ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null)
            {
                throw new ArgumentNullException("claims");
            }
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            AuthClaimsEnvsModel envModel = model.SingleOrDefault(x => x.ClaimId == 3);
            if (envModel != null)
            {
                if (!string.IsNullOrEmpty(envModel.ClaimValue))
                {
                    return envModel.ClaimValue;
                }
                if (envModel.FromDefault)
                {
                    return claims.Single(x => x.Id == 3).Value;
                }
            }
            envModel = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 3);
            if (envModel != null)
            {
                if (!string.IsNullOrEmpty(envModel.ClaimValue))
                {
                    return envModel.ClaimValue;
                }
                if (envModel.FromDefault)
                {
                    return claims.Single(x => x.Id == 3).Value;
                }
            }
            return null;
        }

        /// <summary>
        /// Same add, overwrite or remove rules as SetIdCompany, applied to claim 3.
        /// </summary>
        public static void SetIdUser(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims, string idUser, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null)
            {
                throw new ArgumentNullException("claims");
            }
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            AuthClaimsEnvsModel authClaimsEnvsModel = model.SingleOrDefault(x => x.ClaimId == 3);
            if (string.IsNullOrEmpty(idUser))
            {
                if (authClaimsEnvsModel != null)
                {
                    model.Remove(authClaimsEnvsModel);
                }
            }
            else if (authClaimsEnvsModel == null)
            {
                authClaimsEnvsModel = new AuthClaimsEnvsModel
                {
                    ClaimId = 3,
                    EnvId = model.EnvId,
                    ClaimValue = idUser
                };
                model.Add(authClaimsEnvsModel);
            }
            else
            {
                AuthClaimsEnvsModel currentAllEnvModel = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 3);
                if (currentAllEnvModel == null)
                {
                    authClaimsEnvsModel.ClaimValue = idUser;
                }
                else if (!currentAllEnvModel.FromDefault)
                {
                    if (idUser.Equals(currentAllEnvModel.ClaimValue, StringComparison.InvariantCultureIgnoreCase))
                    {
                        model.Remove(authClaimsEnvsModel);
                    }
                    else
                    {
                        authClaimsEnvsModel.ClaimValue = idUser;
                    }
                }
                else
                {
                    AuthClaimModel authClaimModel = claims.Single(x => x.Id == 3);
                    if (idUser.Equals(authClaimModel.Value, StringComparison.InvariantCultureIgnoreCase))
                    {
                        model.Remove(authClaimsEnvsModel);
                    }
                    else
                    {
                        authClaimsEnvsModel.ClaimValue = idUser;
                    }
                }
            }
        }

        /// <summary>
        /// True when the user id shown for this environment comes from the shared collection, not
        /// from a local entry.
        /// </summary>
        public static bool IsIdUserInherited(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims,
            ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null)
            {
                throw new ArgumentNullException("claims");
            }
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }

            return IsInheritedValue(model, claims, 3, allEnvsClaims);
        }

        /// <summary>
        /// Returns the fixed all-environments message when the user id is inherited, otherwise
        /// null.
        /// </summary>
        public static string GetIdUserInheritedText(this UserClaimsModelForEnv model, IList<AuthClaimModel> claims,
            ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (claims == null)
            {
                throw new ArgumentNullException("claims");
            }
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            return GetInheritedText(model, claims, 3, allEnvsClaims);
        }

        /// <summary>
        /// Any local claim 9 entry wins, even if its value is null or empty; only when neither
        /// collection has claim 9 does the method fall back to "admin".
        /// </summary>
        public static string GetActualRole(this UserClaimsModelForEnv model, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            AuthClaimsEnvsModel modelEnv = model.SingleOrDefault(x => x.ClaimId == 9);
            if (modelEnv != null)
            {
                return modelEnv.ClaimValue;
            }
            modelEnv = allEnvsClaims.SingleOrDefault(x => x.ClaimId == 9);
            if (modelEnv != null)
            {
                return modelEnv.ClaimValue;
            }
            return "admin";
        }

        /// <summary>
        /// Writes claim 9 locally, creating it with the model's EnvId when absent; unlike
        /// AddAuthorization it leaves claim 10 untouched.
        /// </summary>
        public static void SetRole(this UserClaimsModelForEnv model, string role, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (string.IsNullOrEmpty("role"))
            {
                throw new ArgumentNullException("role");
            }
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            AuthClaimsEnvsModel modelEnv = model.SingleOrDefault(x => x.ClaimId == 9);
            if (modelEnv != null)
            {
                modelEnv.ClaimValue = role;
            }
            else
            {
                modelEnv = new AuthClaimsEnvsModel
                {
                    ClaimId = 9,
                    EnvId = model.EnvId,
                    ClaimValue = role
                };
                model.Add(modelEnv);
            }
        }

        /// <summary>
        /// A local entry blocks inheritance only if it has a value or is FromDefault; an empty
        /// local entry that is not FromDefault counts as absent, so a shared entry still makes this
        /// return true.
        /// </summary>
        private static bool IsInheritedValue(UserClaimsModelForEnv model, IList<AuthClaimModel> claims, int claimId,
            ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            AuthClaimsEnvsModel envModel = model.SingleOrDefault(x => x.ClaimId == claimId);
            if (envModel != null)
            {
                if (!string.IsNullOrEmpty(envModel.ClaimValue) || envModel.FromDefault)
                {
                    return false;
                }
            }
            envModel = allEnvsClaims.SingleOrDefault(x => x.ClaimId == claimId);
            // A shared entry counts as inherited even when its own value is empty.
            return envModel != null;
        }

        /// <summary>
        /// Uses the same local check as IsInheritedValue but requires the shared entry to be
        /// FromDefault or non-empty. Example: a shared entry with an empty value that is not
        /// FromDefault makes IsInheritedValue true but makes this method return null.
        /// </summary>
        private static string GetInheritedText(UserClaimsModelForEnv model, IList<AuthClaimModel> claims, int claimId, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims)
        {
            if (allEnvsClaims == null)
            {
                throw new ArgumentNullException("allEnvsClaims");
            }
            AuthClaimsEnvsModel envModel = model.SingleOrDefault(x => x.ClaimId == claimId);
            if (envModel != null)
            {
                if (!string.IsNullOrEmpty(envModel.ClaimValue) || envModel.FromDefault)
                {
                    return null;
                }
            }
            // Reached when there is no local entry, or the local one is empty and not FromDefault.
            envModel = allEnvsClaims.SingleOrDefault(x => x.ClaimId == claimId);
            if (envModel == null)
            {
                return null;
            }
            if (envModel.FromDefault)
            {
                // ReSharper disable once UnusedVariable
                AuthClaimModel authClaimModel = claims.Single(x => x.Id == claimId);
                return "Valore specificato per tutti gli ambienti";
            }
            if (!string.IsNullOrEmpty(envModel.ClaimValue))
            {
                return "Valore specificato per tutti gli ambienti";
            }
            // A shared entry with neither a value nor FromDefault produces no message.
            return null;
        }
    }
}
