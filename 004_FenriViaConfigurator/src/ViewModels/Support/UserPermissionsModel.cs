/*
 * Presents one user's permissions for one environment. It combines that environment's claim rows,
 * the user's all-environment rows (EnvId 0) and the claim list. Every permission property
 * delegates to helper methods on the environment list and passes them the all-environment rows and
 * the claim list. The derived flags are computed on each read and store nothing, so each setter
 * writes through a helper and then raises notifications for the flags that depend on the changed
 * value.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using FenriVia.Configurator.Models;
using System.Collections.ObjectModel;

namespace FenriVia.Configurator.ViewModels.Support
{
    public class UserPermissionsModel : BaseModel
    {
        readonly AuthUserModel _user;

        readonly UserClaimsModelForEnv _claimsForEnv;
        readonly IList<AuthClaimModel> _claims;
        readonly ObservableCollection<AuthClaimsEnvsModel> _allEnvsClaims;

        string _role;


        /// <summary>
        /// Role defaults to "user" and is the value handed to AddAuthorization by Allowed and
        /// RefreshAuthorization.
        /// </summary>
        public UserPermissionsModel(AuthUserModel user, UserClaimsModelForEnv claimsForEnv, IList<AuthClaimModel> claims, ObservableCollection<AuthClaimsEnvsModel> allEnvsClaims, string role = "user")
        {
            if (user == null) throw new ArgumentNullException("user");
            if (claimsForEnv == null) throw new ArgumentNullException("claimsForEnv");
            if (claims == null) throw new ArgumentNullException("claims");
            if (allEnvsClaims == null) throw new ArgumentNullException("allEnvsClaims");
            this._user = user;
            this._claimsForEnv = claimsForEnv;
            this._claims = claims;
            this._allEnvsClaims = allEnvsClaims;

            // This checks the list's contents as they are now, which may differ from what the list
            // held when it was built.
            var diffEnvId = _claimsForEnv.Any(x => x.EnvId != _claimsForEnv.EnvId);
            if (diffEnvId)
                throw new ArgumentException(string.Format("Expected all items with EnvId '{0}'", _claimsForEnv.EnvId), "coll");

            // All-environment rows must carry AllEnvModel.Id, which is 0.
            var diffAllEnvId = _allEnvsClaims.Any(x => x.EnvId != UserClaimsModelForEnv.AllEnvModel.Id);
            if (diffAllEnvId)
                throw new ArgumentException(string.Format("Expected all items with EnvId '{0}'", UserClaimsModelForEnv.AllEnvModel.Id), "coll");

            this._role = role;
        }

        #region User
        public AuthUserModel User
        {
            get { return _user; }
        }
        #endregion //User

        #region Authorizations


        public bool Allowed
        {
            get
            {
                return _claimsForEnv.IsAllowedForEnv(true, _allEnvsClaims);
            }
            set
            {
                // False removes the authorization and true adds one built from the current Role.
                // The two NotSpecified flags are notified as well because both read Allowed.
                if (!value)
                    _claimsForEnv.RemoveAuthorization(false, _allEnvsClaims);
                else
                    _claimsForEnv.AddAuthorization(Role);

                this.OnPropertyChanged("Allowed", true);
                this.OnPropertyChanged("IsAuthorizationInherited", true);
                this.OnPropertyChanged("IsIdCompanyNotSpecified", true);
                this.OnPropertyChanged("IsIdUserNotSpecified", true);
            }
        }

        /// <summary>
        /// Removing before adding replaces the current authorization with one built from the
        /// current Role.
        /// </summary>
        public void RefreshAuthorization()
        {
            _claimsForEnv.RemoveAuthorization(false, _allEnvsClaims);
            _claimsForEnv.AddAuthorization(Role);
        }

        public bool IsAuthorizationInherited
        {
            get
            {
                // True only when exactly two all-environment rows have ClaimId 9 or 10. For
                // example, one row of each gives 2 and returns true, while a duplicate third row
                // gives 3 and returns false.
                var count = this._allEnvsClaims.Count(x => x.ClaimId == 10 || x.ClaimId == 9);
                return count == 2;
            }
        }

        public string IsAuthorizationInheritedText
        {
            get
            {
                // Null when not inherited, so a bound label shows nothing.
                if (IsAuthorizationInherited)
                    return "Utente abilitato di default per tutti gli ambienti";
                return null;
            }
        }

        public string EnvironmentDescription { get { return _claimsForEnv.EnvDesc; } }
        public string EnvironmentTooltipDescription { get { return _claimsForEnv.EnvServerDatabase; } }

        /// <summary>
        /// Setting Role does not touch the claims; the new value reaches them only through Allowed
        /// or RefreshAuthorization.
        /// </summary>
        public string Role
        {
            get { return _role; }
            set
            {
                _role = value;

                OnPropertyChanged("Role", true);
            }
        }

        public string IdCompany
        {
            get
            {
                return _claimsForEnv.GetIdCompany(_claims, _allEnvsClaims);
            }
            set
            {
                _claimsForEnv.SetIdCompany(_claims, value, _allEnvsClaims);

                OnPropertyChanged("IdCompany", true);
                OnPropertyChanged("IsIdCompanyInherited", true);
                OnPropertyChanged("IsIdCompanyNotSpecified", true);
            }
        }
        public bool IsIdCompanyInherited
        {
            get
            {
                return _claimsForEnv.IsIdCompanyInherited(_claims, _allEnvsClaims);
            }
        }
        public string IsIdCompanyInheritedText { get { return _claimsForEnv.GetIdCompanyInheritedText(_claims, _allEnvsClaims); } }

        /// <summary>
        /// True only for a production environment where the user is allowed but IdCompany is null
        /// or empty. For example, allowed, production and "" give true, which disables CanSave.
        /// </summary>
        public bool IsIdCompanyNotSpecified
        {
            get
            {
                return string.IsNullOrEmpty(IdCompany) && Allowed && _claimsForEnv.IsProduction;
            }
        }



        /// <summary>
        /// Lets a caller raise a notification for any named property; a null or empty name throws.
        /// </summary>
        public void PropagatePropertyChanged(string propertyName)
        {
            if (string.IsNullOrEmpty(propertyName))
                throw new ArgumentNullException("propertyName");

            OnPropertyChanged(propertyName, true);
        }

        public string IdUser
        {
            
            get
            {
                return _claimsForEnv.GetIdUser(_claims, _allEnvsClaims);
            }
            set
            {
                _claimsForEnv.SetIdUser(_claims, value, _allEnvsClaims);

                OnPropertyChanged("IdUser", true);
                OnPropertyChanged("IsIdUserInherited", true);
                OnPropertyChanged("IsIdUserNotSpecified", true);
            }
        }

        public bool IsIdUserInherited
        {
            get
            {
                return _claimsForEnv.IsIdUserInherited(_claims, _allEnvsClaims);
            }
        }

        public string IsIdUserInheritedText
        {
            get { return _claimsForEnv.GetIdUserInheritedText(_claims, _allEnvsClaims); }
        }


        public bool IsIdUserNotSpecified
        {
            get
            {
                // Same rule as IsIdCompanyNotSpecified, applied to IdUser.
                return string.IsNullOrEmpty(IdUser) && Allowed && _claimsForEnv.IsProduction;
            }
        }


        /// <summary>
        /// Needs a change, either this model's Changed flag or any changed all-environment row,
        /// plus both identifiers filled in where they are required. A changed row with an empty
        /// IdUser in an allowed production environment therefore gives false.
        /// </summary>
        public bool CanSave
        {
            get
            {
                return (this.Changed == true
                        || this._allEnvsClaims.Any(x => x.Changed))
                        && !IsIdUserNotSpecified
                        && !IsIdCompanyNotSpecified;
            }
        }



        #endregion //Authorizations

        /// <summary>
        /// Returns the environment list itself, so edits made through it change this model's rows.
        /// </summary>
        public IList<AuthClaimsEnvsModel> ActualClaims
        {
            get { return _claimsForEnv; }
        }
    }
}
