/*
 * Holds an authentication user for editing. Name and password are copied from a DTO into both an
 * original and a current value, and edits go through setters that raise change notifications.
 * ResetApplicationUserToOriginalValue copies the originals back. The infrastructure role and the
 * application user come from claim lists through the internal Set methods, which write the
 * original value and, through its setter, the current one; those methods must run before a reset
 * can restore these values. ToDTO turns the current state back into a DTO, and the logged-user
 * checks compare the original name with the stored web API username setting.
 */
using SolnoVio.Configuration.Repositories.DTOs;
using SolnoVio.Configuration.Utilities;
using System;
using System.Collections.Generic;
using System.Linq;
using WebApi.Shared;

namespace SolnoVio.Configuration.Models
{
    public class AuthUserModel : BaseAuthModelWithID
    {
        #region Ctors

        /// <summary>
        /// A new user starts with the role at index 0 of Roles, "user"; the original role stays
        /// null, so a reset on a new user clears the role.
        /// </summary>
        public AuthUserModel()
        {
            this.InfrastructureRole = this.Roles[0];
        }

        public AuthUserModel(IAuthUserDTO dto)
            : base(dto)
        {
            if (dto == null)
            {
                throw new ArgumentNullException("dto");
            }
            // The private Original setters write _name and _password directly, so loading from the
            // DTO raises no change notifications.
            this.NameOriginal = dto.name;
            this.PasswordOriginal = dto.password_hash;
        }
        #endregion

        public IList<string> Roles
        {
            get
            {
                // A new list is built on every read, so changes to a returned list are lost; order
                // matters because the parameterless constructor takes index 0.
                return new List<String>() { "user", "admin" };
            }
        }

        private string _nameOriginal;
        /// <summary>
        /// NameOriginal
        /// </summary>
        private string NameOriginal
        {
            get
            {
                return _nameOriginal;
            }
            set
            {
                _nameOriginal = value;
                // Writes the backing field rather than Name, so setting the original raises no
                // notifications and the current name starts equal to it.
                _name = _nameOriginal;
            }
        }

        private string _name;
        /// <summary>
        /// Name
        /// </summary>
        public string Name
        {
            get
            {
                return _name;
            }
            set
            {
                _name = value;
                // Raises even when the value is unchanged, and also raises for
                // IsUsernameNotSpecified, which is computed from Name.
                OnPropertyChanged("Name");
                OnPropertyChanged("IsUsernameNotSpecified");
            }
        }

        private string _passwordOriginal;
        /// <summary>
        /// PasswordOriginal
        /// </summary>
        private string PasswordOriginal
        {
            get
            {
                return _passwordOriginal;
            }
            set
            {
                _passwordOriginal = value;
                _password = _passwordOriginal;
            }
        }

        private string _password;
        /// <summary>
        /// Password
        /// </summary>
        public string Password
        {
            get
            {
                return _password;
            }
            set
            {
                _password = value;
                // CryptedPassword and IsPasswordNotSpecified are computed from Password, so
                // bindings to them refresh only because of these extra notifications.
                OnPropertyChanged("Password");
                OnPropertyChanged("CryptedPassword");
                OnPropertyChanged("IsPasswordNotSpecified");
            }
        }
        /// <summary>
        /// CryptedPassword
        /// </summary>
        public string CryptedPassword
        {
            get
            {
                // Returns null for a null or empty password, otherwise one asterisk per character:
                // "abc" gives "***". For a loaded user, Password starts as the DTO's
                // password_hash, so the mask is as long as the hash.
                if (string.IsNullOrEmpty(Password))
                {
                    return null;
                }
                return string.Join(string.Empty, Enumerable.Repeat("*", Password.Length));

            }
        }
        /// <summary>
        /// IsUsernameNotSpecified
        /// </summary>
        public bool IsUsernameNotSpecified
        {
            get
            {
                // True only while Name is null or empty and NewItem is also true; an existing user
                // with an emptied name yields false.
                return string.IsNullOrEmpty(Name) && NewItem;
            }
        }
        /// <summary>
        /// IsPasswordNotSpecified
        /// </summary>
        public bool IsPasswordNotSpecified
        {
            get
            {
                return string.IsNullOrEmpty(Password);
            }
        }

        private string _applicationUserForAllEnvsOriginalValue;
        /// <summary>
        /// ApplicationUserForAllEnvsOriginalValue
        /// </summary>
        private string ApplicationUserForAllEnvsOriginalValue
        {
            get
            {
                return _applicationUserForAllEnvsOriginalValue;
            }
            set
            {
                _applicationUserForAllEnvsOriginalValue = value;
                // Goes through the public setter, so unlike NameOriginal this raises a
                // notification whenever the value differs.
                ApplicationUserForAllEnvs = value;
            }
        }

        private string _applicationUserForAllEnvs;
        /// <summary>
        /// ApplicationUserForAllEnvs
        /// </summary>
        public string ApplicationUserForAllEnvs
        {
            get
            {
                return _applicationUserForAllEnvs;
            }
            set
            {
                // object.Equals treats two nulls as equal, so a redundant assignment returns early
                // without notifying.
                if (object.Equals(_applicationUserForAllEnvs, value))
                {
                    return;
                }
                _applicationUserForAllEnvs = value;
                OnPropertyChanged("ApplicationUserForAllEnvs", false);
            }
        }

        private string _infrastructureRoleOriginalValue;
        /// <summary>
        /// InfrastructureRoleOriginalValue
        /// </summary>
        private string InfrastructureRoleOriginalValue
        {
            get
            {
                return _infrastructureRoleOriginalValue;
            }
            set
            {
                _infrastructureRoleOriginalValue = value;
                InfrastructureRole = value;
            }
        }
        private string _infrastructureRole;
        /// <summary>
        /// InfrastructureRole
        /// </summary>
        public string InfrastructureRole
        {
            get
            {
                return _infrastructureRole;
            }
            set
            {
                if (object.Equals(_infrastructureRole, value))
                {
                    return;
                }
                _infrastructureRole = value;
                OnPropertyChanged("InfrastructureRole", false);
            }
        }
        /// <summary>
        /// ResetApplicationUserToOriginalValue
        /// </summary>
        public void ResetApplicationUserToOriginalValue()
        {
            // Each assignment goes through a public setter, so bindings are notified of the
            // restored values; Changed is cleared last, after all those notifications.
            Name = NameOriginal;
            Password = PasswordOriginal;
            ApplicationUserForAllEnvs = ApplicationUserForAllEnvsOriginalValue;
            InfrastructureRole = InfrastructureRoleOriginalValue;

            Changed = false;
        }

        /// <summary>
        /// IsNotLoggedUser
        /// </summary>
        public bool IsNotLoggedUser
        {
            get
            {
                // Compares the stored web API username with the original name, case-insensitively,
                // so renaming the user in the editor does not change the result; unlike
                // IsLoggedUser, it does not check NewItem.
                return !string.Equals(Convert.ToString(Configuration.Properties.Settings.Default[RestHelper.WebApiUsernameKey]), this.NameOriginal, StringComparison.InvariantCultureIgnoreCase);
            }
        }

        /// <summary>
        /// ToDTO
        /// </summary>
        /// <returns></returns>
        public IAuthUserDTO ToDTO()
        {
            var res = new AuthUserDTO();
            res.id = Id;
            res.name = Name;
            // The current Password value is sent unchanged as password_hash; password_salt is
            // always the fixed string and enable_duo is always false.
            res.password_hash = Password;
            res.password_salt = "13";
            res.enable_duo = false;

            return res;
        }

        #region Internal Methods
        /// <summary>
        /// SetInfrastructureRole
        /// </summary>
        /// <param name="userClaims"></param>
        /// <param name="claims"></param>
        /// <param name="environments"></param>
        internal void SetInfrastructureRole(IList<AuthClaimsEnvsDTO> userClaims, IList<IAuthClaimDTO> claims, IList<IAuthEnvDTO> environments)
        {
            if (userClaims == null)
            {
                throw new ArgumentNullException("userClaims");
            }
            if (claims == null)
            {
                throw new ArgumentNullException("claims");
            }
            if (environments == null)
            {
                throw new ArgumentNullException("environments");
            }
            // Claim identifiers matched against claim_id in userClaims and against id in claims.
            const int InfRoleClaimId = 9;
            const int RoleClaimID = 10;

            // Exactly one non-production environment must exist: with none, the next check throws,
            // and with more than one, SingleOrDefault throws.
            IAuthEnvDTO infEnv = environments.SingleOrDefault(x => x.isproduction == false);
            if (infEnv == null)
            {
                throw new InvalidOperationException("Expected NOT NULL Infrastructure Env!");
            }
            // cerco il claim relativo cioè con envId == 0 o envId == infrastructureEnvId
            var roleClaim = userClaims.SingleOrDefault(x => x.claim_id == RoleClaimID && x.env_id == infEnv.id);
            if (roleClaim == null)
            {
                // v. sopra
                roleClaim = userClaims.SingleOrDefault(x => x.claim_id == RoleClaimID && x.env_id == 0);
            }
            // cerco lo stesso per il claim del ruolo di infrastruttura
            var infrRoleClaim = userClaims.SingleOrDefault(x => x.claim_id == InfRoleClaimId && x.env_id == infEnv.id);
            if (infrRoleClaim == null)
            {
                // v. sopra
                infrRoleClaim = userClaims.SingleOrDefault(x => x.claim_id == InfRoleClaimId && x.env_id == 0);
            }
            // se non ci sono i claim del ruolo, ma in quel caso non dovrebbero arrivarci... comunque
            if (roleClaim == null || infrRoleClaim == null)
            {
                HostLog.Error(string.Format("User '{0} is not enabled to infrastructure env, so is not has a role. This should never happen!", Name));
                return;
            }
            string value = infrRoleClaim.claim_value;
            // from_default means the user has no value of their own, so the claim's default_value
            // from claims is used. Example: environments {id 1 production, id 2 not}, userClaims
            // {claim 9, env 0, from_default}, and claims {id 9, default "admin"} give the role
            // "admin".
            if (infrRoleClaim.from_default)
            {
                // vuole dire che non è settato il claim a livello utente (o user-pers o user-deviceuser), 
                // così uso quello di default
                IAuthClaimDTO over = claims.SingleOrDefault(x => x.id == infrRoleClaim.claim_id);
                if (over == null)
                {
                    throw new InvalidOperationException(string.Format("Expected not null claim with id '{0}' in claims repository", infrRoleClaim.id));
                }
                value = over.default_value;
            }
            // Sets the original and, through it, the current role, so a later reset restores this
            // value.
            InfrastructureRoleOriginalValue = value;
        }
        /// <summary>
        /// SetApplicationUserForAllEnvs
        /// </summary>
        /// <param name="userClaims"></param>
        /// <param name="claims"></param>
        internal void SetApplicationUserForAllEnvs(IList<AuthClaimsEnvsDTO> userClaims, IList<IAuthClaimDTO> claims)
        {
            if (userClaims == null)
            {
                throw new ArgumentNullException("userClaims");
            }
            if (claims == null)
            {
                throw new ArgumentNullException("claims");
            }
            const int ApplicationUserClaimId = 3;
            // cerco il claim relativo cioè con envId == 0
            var applicationUserClaim = userClaims.FirstOrDefault(x => x.env_id == 0 && x.claim_id == ApplicationUserClaimId);
            if (applicationUserClaim == null)
            {
                return;
            }
            string value = applicationUserClaim.claim_value;
            // As with the role, an entry flagged from_default takes default_value from the
            // matching claim, and a missing claim definition throws.
            if (applicationUserClaim.from_default)
            {
                // vuole dire che non è settato il claim a livello di utente, così uso quello di default
                IAuthClaimDTO over = claims.SingleOrDefault(x => x.id == applicationUserClaim.claim_id);
                if (over == null)
                {
                    throw new InvalidOperationException(string.Format("Expected not null claim with id '{0}' in claims repository", applicationUserClaim.claim_id));
                }
                value = over.default_value;
            }
            ApplicationUserForAllEnvsOriginalValue = value;
        }

        /// <summary>
        /// IsLoggedUser
        /// </summary>
        /// <returns></returns>
        internal bool IsLoggedUser()
        {
            // A new user can never be the logged one; otherwise the original name is compared
            // case-insensitively with the stored web API username.
            if (NewItem)
            {
                return false;
            }
            string loggedUserName = Convert.ToString(Configuration.Properties.Settings.Default[RestHelper.WebApiUsernameKey]);
            return string.Equals(NameOriginal, loggedUserName, StringComparison.InvariantCultureIgnoreCase);
        }

        #endregion

        #region System Object Overrides
        /// <summary>
        /// ToString
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // Uses the current, possibly edited, Name rather than the original.
            return string.Format("{0}, Name: {1}", base.ToString(), Name);
        }

        #endregion
    }
}
